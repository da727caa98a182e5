' Shows a help file in a text box on a form and lets the user page-set, print, copy or select its
' text. The load handler fills the box from the path in SubMain. Page setup stores its result in
' PrintDocument1's default settings, which PrintPage reads for paper size, margins and
' orientation. PrintPage runs once per page and keeps its position between calls in a static
' counter, printing either the whole text or the selection as chosen in PrintDialog1.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Drawing

Friend Class frmRandHelp
	Inherits System.Windows.Forms.Form
	
	Private Sub frmRandHelp_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Places the form at the top-left corner of the screen.
		Me.Top = 0
		Me.Left = 0
		
		
		' Any error raised by LoadFile, whatever its cause, jumps to L0 and shows the same
		' message; the text box then keeps whatever it held before.
		On Error GoTo L0
		txtHelp.LoadFile(SubMain.RAND_Help_File_PathName)
		GoTo ExitL0
L0: 
		MsgBox("File """ & SubMain.RAND_Help_File_PathName & """ is open")
ExitL0: 
		Exit Sub
		
	End Sub
	
	Friend Sub mnuPageSetup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPageSetup.Click
        With PageSetupDialog1
            ' Starts the dialog from the current defaults; only OK writes back, so a cancel leaves
            ' PrintPage's layout unchanged.
            .PageSettings = PrintDocument1.DefaultPageSettings()
        End With

        Try
            If PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
		
	End Sub
	
	Friend Sub mnuPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrint.Click
		
		'Display the common print dialog box.
        PrintDialog1.AllowSelection = txtHelp.SelectionLength > 0
        ' The Selection range is preset only when text is selected; PrintPage checks
        ' SelectionLength again before printing just the selection.
        If txtHelp.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = PrintRange.Selection
        End If
		
		If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
			PrintDocument1.Print()
		End If
		
	End Sub
	
    Friend Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Offset into printText where the next page begins; it persists across PrintPage calls in
        ' one job and returns to 0 after the last page so the next job starts from the top.
        Static CurrentChar As Integer
        Dim printfont As New Font(txtHelp.Font.Name, txtHelp.Font.Size)
        Dim charsFitted As Integer
        Dim linesPerPage As Integer
        Dim linesFilled As Integer
        Dim leftEdge As Integer
        Dim topEdge As Integer
        Dim Height As Integer
        Dim Width As Integer
        With PrintDocument1.DefaultPageSettings
            Height = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            Width = .PaperSize.Width - .Margins.Left - .Margins.Right
            leftEdge = .Margins.Left
            topEdge = .Margins.Top
        End With
        ' Swaps the printable height and width so the area matches the rotated page.
        If PrintDocument1.DefaultPageSettings.Landscape = True Then
            Dim temp As Integer
            temp = Height
            Height = Width
            Width = temp
        End If
        linesPerPage = Height / printfont.Height

        Dim printArea As New RectangleF(leftEdge, topEdge, Width, Height)
        Dim PrintFormat As New StringFormat(StringFormatFlags.LineLimit)
        Dim printText As String = txtHelp.Text
        If PrintDialog1.PrinterSettings.PrintRange = PrintRange.Selection And txtHelp.SelectionLength > 0 Then
            printText = txtHelp.SelectedText
        End If
        ' With LineLimit, charsFitted counts only characters on lines that fit whole in the area. Mid
        ' is 1-based, hence CurrentChar + 1.
        e.Graphics.MeasureString(Mid(printText, CurrentChar + 1), printfont, New SizeF(Width, Height), PrintFormat, _
                                    charsFitted, linesFilled)
        e.Graphics.DrawString(Mid(printText, CurrentChar + 1), _
                              printfont, Brushes.Black, _
                              printArea, PrintFormat)
        printfont.Dispose() : PrintFormat.Dispose()
        ' Example: 5000 characters with 3000 fitting on page one gives 3000, so another page
        ' follows; if the remaining 2000 fit, the offset reaches 5000, printing stops and it
        ' resets.
        CurrentChar += charsFitted
        If CurrentChar < printText.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            CurrentChar = 0
        End If
    End Sub
	
	Private Sub txtHelp_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtHelp.MouseUp
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Copy is offered only when there is a selection.
            CopyToolStripMenuItem.Enabled = txtHelp.SelectionLength > 0
            ContextMenuStrip1.Show(txtHelp, eventArgs.Location)
		End If
		
	End Sub
	
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim sTemp As String
        sTemp = ""
        If txtHelp.SelectionLength > 0 Then
            sTemp = txtHelp.SelectedText
        End If
        ' Passes an empty string when nothing is selected.
        SubMain.Set_Clipboard(sTemp)
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        txtHelp.SelectionStart = 0
        ' A start of 0 with a very large length is meant to cover the whole text.
        txtHelp.SelectionLength = 10000000
    End Sub
End Class
