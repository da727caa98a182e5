''' <summary>
''' Drives the Boolean equation window through the shared harness. Each test gets its own window and
''' sets options on it. Run puts an equation or truth table in the input box, or keeps the window's
''' own text when given Nothing, then clicks Go and disposes the window. The output format is set to
''' "3", and the assertions expect equations written with "||", "&amp;&amp;" and "!". Run turns
''' every run of whitespace into one space, so the expected strings use single spaces even where the
''' output aligns columns.
''' </summary>
Public Class BooleanTests
    Private ReadOnly frm As New frmBoolWindow

    Sub New()
        Start()
        frm.Show()
        frm.txtOutFormat.Text = "3"
    End Sub

    Private Function Run(spec As String) As String
        If spec IsNot Nothing Then frm.txtEquation.Text = spec
        Dim result As String = Go(frm)
        frm.Dispose()
        Return Text.RegularExpressions.Regex.Replace(result, "\s+", " ")
    End Function

    <Fact>
    Public Sub Minimize_gives_the_template_equations_in_the_chosen_format()
        frm.cbMinimize.Checked = True
        Dim result As String = Run(Nothing)
        Assert.Contains("(1) F = A || B;", result)
        Assert.Contains("(2) F = A && B;", result)
        Assert.Contains("(2) Boolean equations processed", result)
    End Sub

    <Fact>
    Public Sub Invert_and_minimize_gives_the_complement()
        frm.cbInvert.Checked = True
        Dim result As String = Run(Nothing)
        Assert.Contains("!F = !A && !B;", result)
        Assert.Contains("!F = !B || !A;", result)
    End Sub

    <Fact>
    Public Sub A_truth_table_with_dont_cares_reports_its_unspecified_rows_and_minimises()
        frm.cbMinimize.Checked = True
        ' Rows 000 and 001 give 1, which !A && !B covers. Row 11x stands for 110 and 111, which A
        ' && B covers.
        Dim result As String = Run(" A B C  G" & vbCrLf & " 0 0 0  1" & vbCrLf & " 0 0 1  1" & vbCrLf & " 1 1 x  1" & vbCrLf & " 0 1 0  x  ;")
        Assert.Contains("* 3 unspecified truth table rows", result)
        Assert.Contains("G = !A && !B || A && B;", result)
    End Sub

    <Fact>
    Public Sub Conflicting_truth_table_rows_are_reported()
        Dim result As String = Run(" A B  G" & vbCrLf & " 0 0  1" & vbCrLf & " 0 0  0  ;")
        Assert.Contains("Line 2 in the Input truth table conflicts with ""00 0"" at line 3", result)
        Assert.Contains("(0) Boolean equations processed", result)
    End Sub

    <Fact>
    Public Sub SYN_specification_prints_the_spec_block()
        frm.cbSynTable.Checked = True
        Dim result As String = Run(" F = A and B;")
        ' Each signal lists its column of the four-row table, with A changing slowest. F is 1 only
        ' in row 11, so its column is 0001.
        Assert.Contains("PARTS OPTIONS Solution_simple IN_OUT_SIGNALS A 0011; B 0101; F 0001; END_of_SPEC", result)
    End Sub

    <Fact>
    Public Sub A_missing_semicolon_is_reported_with_its_line()
        Dim result As String = Run(" F = A or B" & vbCrLf & " G = A and B;")
        Assert.Matches("missing at line 2", result)
        Assert.Contains("(0) Boolean equations processed", result)
    End Sub
End Class
