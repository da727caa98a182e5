' Shows a help file in a rich text box at the screen's top-left corner and lets the user copy or
' select its text, change page setup and print it. Printing goes from the Print menu through
' PrintDialog1 to PrintDocument1, which raises PrintPage once per page. PrintPage reads the page
' settings stored by Page Setup and keeps its place in the text in intCurrentChar, a field shared
' across those calls.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Friend Class frmBoolHelp
    Inherits System.Windows.Forms.Form

    Private Sub frmBoolHelp_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Top = 0
        Me.Left = 0

        ' Any error from LoadFile jumps to L0, which shows the message and leaves the form open
        ' with the text box as it was.
        On Error GoTo L0
        txtHelp.LoadFile(BEQ_Help_File_PathName)
        Exit Sub

L0:
        MsgBox("File """ & BEQ_Help_File_PathName & """ is open")

    End Sub

    Friend Sub mnuPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageSetup.Click
        With PageSetupDialog1
            ' Seeds the dialog with the document's current defaults, so it opens showing the
            ' settings PrintPage will use.
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With
        Try
            If PageSetupDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If
        Catch objException As Exception
            MessageBox.Show(objException.Message)
        End Try
    End Sub

    Friend Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        ' Selection is offered only while text is selected, and is then preselected as the range;
        ' PrintPage checks both conditions again before printing only the selection.
        PrintDialog1.AllowSelection = (txtHelp.SelectionLength > 0)
        If txtHelp.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.Selection
        End If
        If (PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Offset of the first character of the next page. It is advanced by each page and reset to 0
    ''' after the last page, so the next print job starts from the beginning.
    ''' </summary>
    Dim intCurrentChar As Integer

    Friend Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim textfont As Font = New Font(txtHelp.Font.Name, txtHelp.Font.Size)
        Dim intPrintAreaHeight, intPrintAreaWidth, marginLeft, marginTop, charsFitted, linesFilled, intLinesPerPage As Integer
        Dim temp As Integer
        Dim rectPrintingArea As System.Drawing.RectangleF
        Dim sfmt As StringFormat
        Dim strText As String
        With PrintDocument1.DefaultPageSettings
            ' Values are in hundredths of an inch. For example, a 850x1100 sheet with 100 margins
            ' gives an area 650 wide and 900 high. Landscape swaps these because PaperSize is
            ' given in portrait orientation.
            intPrintAreaHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            intPrintAreaWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            marginLeft = .Margins.Left
            marginTop = .Margins.Top
        End With

        If PrintDocument1.DefaultPageSettings.Landscape Then
            temp = intPrintAreaHeight
            intPrintAreaHeight = intPrintAreaWidth
            intPrintAreaWidth = temp
        End If

        intLinesPerPage = CInt(intPrintAreaHeight / textfont.Height)
        rectPrintingArea = New RectangleF(marginLeft, marginTop, intPrintAreaWidth, intPrintAreaHeight)
        sfmt = New StringFormat(StringFormatFlags.LineLimit)
        strText = txtHelp.Text
        ' Only the selected text is printed when Selection is the range picked in the print dialog.
        If PrintDialog1.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.Selection And txtHelp.SelectionLength > 0 Then
            strText = txtHelp.SelectedText
        End If

        ' Mid is 1-based, hence +1. With LineLimit, charsFitted counts only characters on whole
        ' lines that fit. For example, with 5000 characters and 1800 fitting, the next page draws
        ' from character 1801.
        e.Graphics.MeasureString(Mid(strText, intCurrentChar + 1), textfont, New SizeF(intPrintAreaWidth, intPrintAreaHeight), sfmt, charsFitted, linesFilled)
        e.Graphics.DrawString(Mid(strText, intCurrentChar + 1), textfont, Brushes.Black, rectPrintingArea, sfmt)
        textfont.Dispose() : sfmt.Dispose()
        intCurrentChar += charsFitted
        ' In this single-line If, both statements after Else run only on the last page.
        If intCurrentChar < strText.Length Then e.HasMorePages = True _
        Else e.HasMorePages = False : intCurrentChar = 0

    End Sub


    Private Sub txtHelp_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtHelp.MouseUp
        ' required to allow right clicking
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Copy is enabled only while something is selected.
            CopyToolStripMenuItem.Enabled = txtHelp.SelectionLength > 0
            ContextMenuStrip1.Show(txtHelp, eventArgs.Location)
        End If

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim ss As String = ""

        If txtHelp.SelectionLength > 0 Then
            ss = txtHelp.SelectedText
        End If
        ' Passes an empty string when there is no selection.
        Set_Clipboard(ss)
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        txtHelp.SelectionStart = 0
        ' Selects the whole text when it has fewer than this many characters.
        txtHelp.SelectionLength = 10000000
    End Sub

End Class
