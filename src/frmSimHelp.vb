' Shows a help text file in a text box and lets the user copy, select all, set up pages and print
' it. On load the form moves to the screen's top-left corner and loads the file named by SubMain,
' and any error there jumps to a message naming that file. Printing runs through PrintDocument1:
' page setup stores settings on it, the Print menu picks the range and starts the job, and
' PrintPage draws one page per call, keeping its read position in a static counter between calls.
Imports System.Windows.Forms.TextBox
Imports System.Windows.Forms.MenuStrip
Imports System.Windows.Forms.MenuItem
Imports System.Windows.Forms.ToolStripMenuItem

Friend Class frmSimHelp
	Inherits System.Windows.Forms.Form
	
	Private Sub frmSimHelp_Load( _
eventSender As System.Object, ByVal eventArgs As System.EventArgs _
) Handles MyBase.Load
		
		Top = 0
		Left = 0
        On Error GoTo L0
        txtHelp.LoadFile(SubMain.SIM_Help_File_PathName)
        Return
L0:
		MsgBox("File """ & SubMain.SIM_Help_File_PathName & """ is open")

	End Sub
	
	Friend Sub mnuPageSetup_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles mnuPageSetup.Click

        With PageSetupDialog1
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With

        Try
            If PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Friend Sub mnuPrint_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs _
    ) Handles mnuPrint.Click

        ' The Selection range is offered only when text is selected; otherwise the range already
        ' held by the printer settings is kept.
        PrintDialog1.AllowSelection = (txtHelp.SelectionLength > 0)
        If txtHelp.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection
        End If

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub

    Friend Sub PrintDocument1_PrintPage( _
       ByVal sender As System.Object, _
       ByVal e As System.Drawing.Printing.PrintPageEventArgs _
       ) Handles PrintDocument1.PrintPage

        ' Static so the character offset survives from one PrintPage call to the next within a
        ' job; it goes back to 0 after the last page.
        Static CHAR_Print As Integer

        Dim printFont As Font = New Font(txtHelp.Font.Name, txtHelp.Font.Size)
        Dim numberOfChars As Integer
        Dim stringForPage As String

        Dim pageFormat As StringFormat

        Dim topMargin As Integer = PrintDocument1.DefaultPageSettings.Margins.Top
        Dim bottomMargin As Integer = PrintDocument1.DefaultPageSettings.Margins.Bottom
        Dim leftMargin As Integer = PrintDocument1.DefaultPageSettings.Margins.Left
        Dim rightMargin As Integer = PrintDocument1.DefaultPageSettings.Margins.Right

        Dim printableHeight As Integer = PrintDocument1.DefaultPageSettings.PaperSize.Height - topMargin - bottomMargin
        Dim printableWidth As Integer = PrintDocument1.DefaultPageSettings.PaperSize.Width - leftMargin - rightMargin

        Dim linesPerPage As Integer
        Dim marginBoundsF As RectangleF
        Dim pageBreakIndex As Integer
        Dim linesFilled As Integer
        Dim temp As Integer

        ' In landscape the paper's width and height trade places, so the printable sizes are
        ' swapped to match, while the margins stay as they are.
        If PrintDocument1.DefaultPageSettings.Landscape Then
            temp = printableHeight
            printableHeight = printableWidth
            printableWidth = temp
        End If

        linesPerPage = CInt(printableHeight / printFont.Height)

        marginBoundsF = New RectangleF(leftMargin, topMargin, printableWidth, printableHeight)

        ' LineLimit lays out only whole lines in the box, so the count from MeasureString matches
        ' what DrawString prints and no line is cut at a page break.
        pageFormat = New StringFormat(StringFormatFlags.LineLimit)

        stringForPage = txtHelp.Text
        ' The selection is printed only when it is non-empty and picked as the range in the dialog.
        If PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection And txtHelp.SelectionLength > 0 Then stringForPage = txtHelp.SelectedText

        ' Mid is 1-based, so offset + 1 starts at the first unprinted character; numberOfChars
        ' gets how many of those fit the printable area.
        e.Graphics.MeasureString(Mid(stringForPage, CHAR_Print + 1), printFont, New SizeF(printableWidth, printableHeight), pageFormat, numberOfChars, linesFilled)


        ' Print each page of the document.
        e.Graphics.DrawString(Mid(stringForPage, CHAR_Print + 1), printFont, System.Drawing.Brushes.Black, marginBoundsF, pageFormat)
        printFont.Dispose() : pageFormat.Dispose()

        ' Example: 5000 characters with 1800 fitting per page gives offsets 1800, 3600 and 5000,
        ' so the third page ends the job and resets the counter.
        CHAR_Print += numberOfChars
        ' Print the unprinted text on subsequent pages.
        If CHAR_Print < stringForPage.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' Set the indexes back to zero for the next print operation.
            CHAR_Print = 0
        End If

    End Sub
    Private Sub txtHelp_MouseUp( _
    ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs _
    ) Handles txtHelp.MouseUp
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            ' Copy is enabled only when something is selected, and the menu opens at the click
            ' point inside the text box.
            CopyToolStripMenuItem.Enabled = (txtHelp.SelectionLength > 0)
            ContextMenuStrip1.Show(txtHelp, eventArgs.Location)
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim LS As String = ""
        If txtHelp.SelectionLength > 0 Then LS = txtHelp.SelectedText

        ' With no selection an empty string is passed to Set_Clipboard.
        SubMain.Set_Clipboard(LS)
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        txtHelp.SelectionStart = 0
        ' A very large length selects through to the end of any text shorter than that.
        txtHelp.SelectionLength = 10000000
    End Sub
End Class
