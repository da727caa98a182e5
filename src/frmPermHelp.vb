Option Strict Off
Option Explicit On
Friend Class frmPermHelp
    Inherits System.Windows.Forms.Form


    Private Sub frmPermHelp_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Top = 0 : Left = 0 '------------puts upper left corner at (0,0)

        On Error GoTo Open_Error

        txtHelp.LoadFile(PERM_Help_File_PathName)
        Exit Sub
Open_Error:
        MsgBox("File """ & PERM_Help_File_PathName & """ is open")

    End Sub

    Friend Sub mnuPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageSetup.Click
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

    Friend Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        ' Offers Selection in the dialog only when text is selected, and then picks it by default.
        PrintDialog1.AllowSelection = (txtHelp.SelectionLength > 0)

        If txtHelp.SelectionLength > 0 Then _
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then _
            PrintDocument1.Print()
    End Sub

    Friend Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Keeps its value between PrintPage calls, so each page starts where the last one stopped;
        ' it is set back to 0 after the last page so the next print starts at the beginning.
        Static N_Used_Characters As Integer
        Dim PrintFont As New System.Drawing.Font(txtHelp.Font.Name, txtHelp.Font.Size)

        Dim width As Integer
        Dim height As Integer
        Dim N_Lines_on_a_page As Integer
        Dim N_Fitted_Characters As Integer
        Dim Margin_Left As Integer
        Dim Margin_Top As Integer
        Dim temp As Integer
        Dim N_Used_Lines As Integer

        '-------------
        Dim Text As String
        Dim strformat As StringFormat
        Dim PrintArea As RectangleF
        '-------------

        With PrintDocument1.DefaultPageSettings
            height = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            width = .PaperSize.Width - .Margins.Left - .Margins.Right
            Margin_Left = .Margins.Left
            Margin_Top = .Margins.Top
        End With

        ' PaperSize is given upright, so landscape swaps the printable width and height.
        If PrintDocument1.DefaultPageSettings.Landscape = True Then
            temp = height
            height = width
            width = temp
        End If

        N_Lines_on_a_page = CInt(height / PrintFont.Height)

        '-------------(from PrintWordWrap.vb in Visual Basic Samples)------------

        PrintArea = New RectangleF(Margin_Left, Margin_Top, width, height)
        ' LineLimit lays out only whole lines, so a line that would be cut off at the bottom moves
        ' to the next page.
        strformat = New StringFormat(StringFormatFlags.LineLimit)
        Text = txtHelp.Text
        ' The selection is printed only when it is non-empty and picked as the range in the print
        ' dialog.
        If PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection And txtHelp.SelectionLength > 0 Then _
            Text = txtHelp.SelectedText

        ' Mid is 1-based, hence the +1. Counts the characters that fit on this page, e.g. 3000 a
        ' page for 7000 characters gives pages of 3000, 3000 and 1000.
        e.Graphics.MeasureString(Mid(Text, N_Used_Characters + 1), PrintFont, New SizeF(width, height), strformat, N_Fitted_Characters, N_Used_Lines)
        e.Graphics.DrawString(Mid(Text, N_Used_Characters + 1), PrintFont, Brushes.Black, PrintArea, strformat)
        PrintFont.Dispose() : strformat.Dispose()
        N_Used_Characters = N_Used_Characters + N_Fitted_Characters
        If N_Used_Characters < Text.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            N_Used_Characters = 0
        End If

        ''-----------------------------------------------------------

    End Sub

    Private Sub txtHelp_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtHelp.MouseUp
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            CopyToolStripMenuItem.Enabled = txtHelp.SelectionLength > 0
            ContextMenuStrip1.Show(txtHelp, eventArgs.Location)
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim Text As String = ""
        If txtHelp.SelectionLength > 0 Then _
            Text = txtHelp.SelectedText
        Set_Clipboard(Text)
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        txtHelp.SelectionStart = 0
        ' Any length past the end selects up to the last character.
        txtHelp.SelectionLength = 10000000
    End Sub
End Class
