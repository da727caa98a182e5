''' <summary>
''' Checks the help windows and the two ways the program hands a document to an outside opener. Each
''' help window must find its RTF file under Help and show it as rendered text. Its Print item must
''' honour the range and copies picked in the print dialog, which is driven through Answering and
''' Member from the harness. Opened points $BROWSER at a shell script that writes its first argument
''' to a file, so the test can compare the address the program passed out. The example specs in the
''' Examples folders are also run through their tool windows.
''' </summary>
Public Class HelpTests
    Sub New()
        Start()
    End Sub

    <Theory>
    <InlineData(GetType(frmBoolHelp), "BEQ_Help.rtf", "BOOLEAN EQUATION PROCESSOR")>
    <InlineData(GetType(frmPermHelp), "PERM_Help.rtf", "PERMUTATION GENERATOR")>
    <InlineData(GetType(frmRandHelp), "RAND_Help.rtf", "RANDOM NUMBER GENERATOR")>
    <InlineData(GetType(frmSimHelp), "SIM_Help.rtf", "LOGIC SIMULATION")>
    <InlineData(GetType(frmSynHelp), "SYN_Help.rtf", "LOGIC SYNTHESIS")>
    <InlineData(GetType(frmSS_Overview), "SS_Overview.rtf", "Synthesis")>
    Public Sub Each_help_window_loads_its_file(window As Type, file As String, title As String)
        Assert.True(IO.File.Exists(IO.Path.Combine(App_root, "Help", file)))
        Dim frm As Form = Activator.CreateInstance(window)
        frm.Show()
        Dim text As String = frm.Controls.Find("txtHelp", True)(0).Text
        frm.Dispose()
        Assert.Contains(title, text)
        ' An RTF header left in the text would mean the file was loaded as plain text instead of
        ' being rendered.
        Assert.DoesNotContain("{\rtf", text)
    End Sub

    ''' <summary>
    ''' With a few characters of a long text selected, All and 2 copies are picked in the print
    ''' dialog: every page is printed, and the document takes the copies.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frmBoolHelp))>
    <InlineData(GetType(frmPermHelp))>
    <InlineData(GetType(frmRandHelp))>
    <InlineData(GetType(frmSimHelp))>
    <InlineData(GetType(frmSynHelp))>
    <InlineData(GetType(frmSS_Overview))>
    Public Sub Print_follows_the_range_and_copies_picked_in_the_dialog(window As Type)
        Dim frm As Form = Activator.CreateInstance(window)
        frm.Show()
        Dim help As RichTextBox = Member(frm, "txtHelp")
        help.Text = String.Join(vbCrLf, Linq.Enumerable.Repeat(help.Lines(0), 200))
        help.Select(0, 5)
        Dim document As Drawing.Printing.PrintDocument = Member(frm, "PrintDocument1")
        Dim preview As New Drawing.Printing.PreviewPrintController
        document.PrintController = preview
        ' The print dialog is modal, so the timer in Answering fills it in while PerformClick is
        ' still waiting for it to close.
        Answering(AddressOf CType(Member(frm, "mnuPrint"), ToolStripMenuItem).PerformClick,
                  Sub(dialog)
                      ' The dialog's fields sit one level down inside group controls, so both
                      ' levels are walked to find the All button and the copies box.
                      For Each group As Control In dialog.Controls
                          For Each field As Control In group.Controls
                              If field.Text = "&All" Then CType(field, RadioButton).Checked = True
                              If TypeOf field Is NumericUpDown Then CType(field, NumericUpDown).Value = 2
                          Next
                      Next
                      dialog.AcceptButton.PerformClick()
                  End Sub)
        frm.Dispose()
        ' More than one page shows that the whole text was printed and not just the selection.
        Assert.True(preview.GetPreviewPageInfo().Length > 1)
        Assert.Equal(2S, document.PrinterSettings.Copies)
    End Sub

    ''' <summary>
    ''' Runs open with a $BROWSER stand-in and returns the address that reached it.
    ''' </summary>
    Private Shared Function Opened(open As Action) As String
        Dim browser As String = IO.Path.Combine(App_root, "browser.sh")
        ' The old output file is deleted first, so the wait below cannot be satisfied by a result
        ' left over from an earlier test.
        IO.File.Delete(browser & ".txt")
        IO.File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & browser & ".txt""" & vbLf)
        Process.Start("chmod", "+x " & browser).WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", browser)
        open()
        ' The opener may run after open returns, so the file is polled up to 50 times at 100 ms,
        ' about five seconds. If it never appears, ReadAllText throws and the test fails.
        For i As Integer = 1 To 50
            If IO.File.Exists(browser & ".txt") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return IO.File.ReadAllText(browser & ".txt").Trim()
    End Function

    <Fact>
    Public Sub Tutorial_hands_its_document_to_the_system_opener()
        Assert.Equal(New Uri(IO.Path.Combine(App_root, "Help", "SS_Tutorial.html")).AbsoluteUri, Opened(AddressOf Launch_Tutorial))
    End Sub

    <Fact>
    Public Sub Web_item_hands_its_address_to_the_system_opener()
        Dim frm As New frmBoolWindow
        frm.Show()
        Assert.Equal("http://www.tools-site.example/", Opened(AddressOf frm.mnuWeb.PerformClick))
        frm.Dispose()
    End Sub

    <Theory>
    <InlineData(GetType(frmBoolWindow), "Boolean", "(3) Boolean equations processed")>
    <InlineData(GetType(frmSimWindow), "Simulation", "Circuit Output meets the Input specification")>
    <InlineData(GetType(frmSynWindow), "Synthesis", "(1) solution found")>
    Public Sub Each_example_spec_runs_through_its_window(window As Type, folder As String, verdict As String)
        ' Synthesis results are written to the default frmSynWindow instance, so that window is
        ' taken from My.Forms rather than created anew.
        Dim frm As Form = If(window Is GetType(frmSynWindow), Global.SSolver.My.MyProject.Forms.frmSynWindow, Activator.CreateInstance(window))
        ' Only the first file that GetFiles returns from the folder is run.
        Dim spec As String = IO.Directory.GetFiles(IO.Path.Combine(App_root, "Examples", folder))(0)
        frm.Show()
        CType(frm.Controls.Find("txtEquation", True)(0), RichTextBox).LoadFile(spec, RichTextBoxStreamType.PlainText)
        Dim result As String = Go(frm)
        frm.Dispose()
        Assert.Contains(verdict, result)
    End Sub
End Class
