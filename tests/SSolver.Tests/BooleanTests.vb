Public Class BooleanTests
    Sub New()
        Start()
    End Sub

    Private Shared Function Flat(s As String) As String
        Return Text.RegularExpressions.Regex.Replace(s, "\s+", " ")
    End Function

    <Fact>
    Public Sub Minimize_gives_the_template_equations_in_the_chosen_format()
        Dim frm As New frmBoolWindow
        frm.Show()
        frm.cbMinimize.Checked = True
        frm.txtOutFormat.Text = "3"
        Dim result As String = Flat(Go(frm))
        frm.Dispose()
        Assert.Equal("x", result)
    End Sub
End Class
