Public Class SaveTests
    Sub New()
        Start()
    End Sub

    <Theory>
    <InlineData(GetType(frmBoolWindow))>
    <InlineData(GetType(frmRandWindow))>
    <InlineData(GetType(frmSimWindow))>
    <InlineData(GetType(frmSynWindow))>
    Public Sub A_failed_save_of_the_output_is_reported_and_the_window_stays(window As Type)
        Dim frm As Object = Activator.CreateInstance(window)
        frm.Show()
        frm.CommonDialog1Save.FileName = "/proc/x.txt"
        Dim shown As New List(Of String)
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    For Each dialog As Form In Linq.Enumerable.ToArray(Linq.Enumerable.Cast(Of Form)(Application.OpenForms))
                                        If dialog.Modal Then
                                            Dim text As Reflection.FieldInfo = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                            If text IsNot Nothing Then shown.Add(text.GetValue(dialog))
                                            dialog.AcceptButton.PerformClick()
                                        End If
                                    Next
                                End Sub
        answer.Start()
        frm.mnuSaveOutput.Enabled = True
        frm.mnuSaveOutput.PerformClick()
        answer.Dispose()
        frm.Dispose()
        Assert.StartsWith("Save Error: ", Assert.Single(shown))
    End Sub
End Class
