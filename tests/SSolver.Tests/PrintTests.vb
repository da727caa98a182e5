''' <summary>
''' Checks that each window's Print Output item prints the output box into a preview, whether it
''' prints everything or only the selection. Print_Output swaps the document's print controller for
''' a preview controller and answers the print dialog with OK through Answering. It then counts the
''' preview pages, so one window can be printed several times with different selections.
''' </summary>
Public Class PrintTests
    Sub New()
        Start()
    End Sub

    ''' <summary>
    ''' Prints the output box through the window's Print Output item into a preview, answering the
    ''' print dialog with OK, and returns the number of pages.
    ''' </summary>
    Private Shared Function Print_Output(frm As Form) As Integer
        Dim preview As New Drawing.Printing.PreviewPrintController
        CType(Member(frm, "PrintDocument1"), Drawing.Printing.PrintDocument).PrintController = preview
        Dim item As ToolStripMenuItem = Member(frm, "mnuPrintOutput")
        ' The item is enabled directly, since PerformClick does nothing on a disabled menu item.
        item.Enabled = True
        Answering(AddressOf item.PerformClick, Sub(dialog) dialog.DialogResult = DialogResult.OK)
        Return preview.GetPreviewPageInfo().Length
    End Function

    <Theory>
    <InlineData(GetType(frmBoolWindow))>
    <InlineData(GetType(frmPermWindow))>
    <InlineData(GetType(frmRandWindow))>
    Public Sub A_long_output_takes_several_pages_and_a_selection_only_its_own(window As Type)
        Dim frm As Form = Activator.CreateInstance(window)
        frm.Show()
        Dim output As RichTextBox = frm.Controls.Find("txtResult", True)(0)
        output.Text = String.Join(vbCrLf, Linq.Enumerable.Repeat(" F = A or B;", 200))
        Dim all_pages As Integer = Print_Output(frm)
        Assert.True(all_pages > 1)
        ' A five-character selection fits on one page, so a single page shows that only the
        ' selection was printed.
        output.Select(0, 5)
        Assert.Equal(1, Print_Output(frm))
        ' Clearing the selection must bring back the full page count measured above.
        output.Select(0, 0)
        Assert.Equal(all_pages, Print_Output(frm))
        frm.Dispose()
    End Sub
End Class
