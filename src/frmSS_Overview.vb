''' <summary>
''' Shows help text loaded from a file in a rich text box, with clickable links, a right-click menu
''' for copy and select-all, and printing. Page setup stores its choice in PrintDocument1's default
''' settings. The print menu offers a selection range when text is selected. Each PrintPage event
''' then draws the next part of the text, and printedChars carries the position from one page to the
''' next.
''' </summary>
Friend Class frmSS_Overview
    Private Sub Link_Clicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtHelp.LinkClicked
        Launch_Address(e.LinkText)
    End Sub

    Private Sub frmSS_Overview_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Top = 0
        Me.Left = 0
        ' Any error raised by LoadFile jumps to L0 and shows the message below.
        On Error GoTo L0
        txtHelp.LoadFile(SS_Overview_File_PathName)
        Exit Sub
L0:
        MsgBox("File " & Chr(34) & SS_Overview_File_PathName & Chr(34) & " is open")
    End Sub

    Friend Sub mnuPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageSetup.Click
        With PageSetupDialog1
            ' Opens the dialog on the current defaults, so earlier choices are kept when setup is
            ' reopened.
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With
        Try
            If PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Only OK commits the settings; PrintPage reads paper size, margins and
                ' orientation from these defaults.
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Friend Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        ' The Selection option is offered and preselected only while some text is selected.
        PrintDialog1.AllowSelection = (txtHelp.SelectionLength > 0)
        If txtHelp.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection
        End If
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub
    ''' <summary>
    ''' Counts characters already printed in the current job; it is reset to 0 on the last page, so
    ''' the next job starts from the beginning.
    ''' </summary>
    Dim printedChars As Integer
    Friend Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim font As New Font(txtHelp.Font.Name, txtHelp.Font.Size)
        Dim chars As Integer
        Dim lines As Integer
        Dim drawableLineCount As Integer
        With PrintDocument1.DefaultPageSettings
            ' Usable area in hundredths of an inch: a 850 by 1100 page with margins of 100 gives
            ' 650 wide by 900 high.
            Dim height As Integer = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            Dim width As Integer = .PaperSize.Width - .Margins.Left - .Margins.Right

            Dim x As Integer = .Margins.Left
            Dim y As Integer = .Margins.Top

            ' PaperSize is given in portrait terms, so landscape swaps the usable width and
            ' height.
            If PrintDocument1.DefaultPageSettings.Landscape Then
                Dim tmp As Integer = height
                height = width
                width = tmp
            End If
            drawableLineCount = CInt(height / font.Height)

            Dim printableRectangle As New RectangleF(x, y, width, height)
            ' LineLimit stops partly fitting lines from being drawn, so the measured count ends on
            ' a whole line.
            Dim strFrmt As New StringFormat(StringFormatFlags.LineLimit)
            Dim text As String = txtHelp.Text
            ' Only the selection is printed when it is the range picked in the print dialog.
            If PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection And txtHelp.SelectionLength > 0 Then text = txtHelp.SelectedText
            ' Mid is 1-based, hence printedChars + 1; with LineLimit, chars counts only whole lines that fit,
            ' e.g. 3000 of 5000 fit, so printedChars becomes 3000 and the next page starts at character 3001.
            e.Graphics.MeasureString(Mid(text, printedChars + 1), font, New SizeF(width, height), strFrmt, chars, lines)
            e.Graphics.DrawString(Mid(text, printedChars + 1), font, Brushes.Black, printableRectangle, strFrmt)
            font.Dispose() : strFrmt.Dispose()
            printedChars = printedChars + chars
            ' Setting HasMorePages makes PrintDocument raise PrintPage again for the rest of the
            ' text.
            If printedChars < text.Length Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
                printedChars = 0
            End If
        End With
    End Sub

    Private Sub txtHelp_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtHelp.MouseUp
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            ' Copy is enabled only while text is selected.
            Me.CopyToolStripMenuItem.Enabled = (txtHelp.SelectionLength > 0)
            Me.ContextMenuStrip1.Show(txtHelp, eventArgs.Location)
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim s As String = ""
        ' With no selection, an empty string is passed on.
        If txtHelp.SelectionLength > 0 Then s = txtHelp.SelectedText
        Set_Clipboard(s)
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        txtHelp.SelectionStart = 0
        ' The large length extends the selection through the end of any shorter text.
        txtHelp.SelectionLength = 10000000
    End Sub
End Class
