' Generates a list of random integers between a lowest and highest bound and shows it as text that
' can be copied, saved or printed. The settings are restored from the shared Str_Config array on
' load, and every change to them is written back there. cmdDoIt_Click checks the inputs, draws the
' numbers and builds the output text, and can replace each number with a line from a chosen map
' file. The print handlers copy the text into print_text_all or print_text_selected, which the
' PrintPage handler then splits into pages. A timer keeps the tool selector, the copy button, the
' map-names checkbox and the caption up to date.
Option Explicit On

Friend Class frmRandWindow

    Public DUMMY As Boolean

    Dim MapFile_Path As String = ""
    ''' <summary>
    ''' These option fields are set only by the CheckedChanged handlers, so they follow the
    ''' checkboxes. Their False defaults match an unchecked box on load, when no event fires.
    ''' </summary>
    Dim RAND_Option_Unique As Boolean = False
    Dim RAND_Option_MapNames As Boolean = False
    Dim RAND_Option_WrapText As Boolean = False

    Dim RAND_Header As String = ""
    Dim Random_Discard_Repeated_Numbers As Boolean = False

    Dim Random_Lowest As Single = 0
    Dim Random_Highest As Single = 0
    Dim Random_Quantity As Integer = 0

    Dim form_loaded As Boolean = False

    Private print_text_all As String
    Private print_text_selected As String

    ''' <summary>
    ''' These limits bound Lowest and Highest, and cap Quantity. Every value drawn therefore lies
    ''' between 1 and RandQty, or is zero or negative, so a positive draw is always a valid
    ''' Map_Array index.
    ''' </summary>
    Const RandMin As Integer = -99999
    Const RandMax As Integer = 99999
    Const RandQty As Integer = 99999

    ''' <summary>
    ''' Holds the numbers accepted so far, from index 1, so the Unique option can compare each new
    ''' draw against them.
    ''' </summary>
    Dim Random_Number_Array(RandQty) As Long 'variable must be Long
    Dim Random_Number_Result_Array(RandQty) As String
    Dim Map_Array(RandQty) As String
    ''' <summary>
    ''' The longer of the Lowest and Highest texts. Numbers are right-aligned to this width plus two
    ''' spaces.
    ''' </summary>
    Dim Max_length_of_Rand_string As Long

    ''' <summary>
    ''' Set while the tool selector's list is open, so Timer1_Tick doesn't overwrite the combo box
    ''' text during a choice.
    ''' </summary>
    Dim ToolStripComboBox1_Change_in_Process As Boolean = False
    Dim ToolStripComboBox1_Select_Self As Boolean = False

    ''' <summary>
    ''' The zoom size is tracked here rather than read back from the font. Each zoom click then adds
    ''' or removes exactly 0.75 point.
    ''' </summary>
    Dim fontSizeMem As Decimal

    '407  F   User inputs an invalid quantity (e.g. a letter, negative number, number larger than the # of permutations possible for input length)"This input is invalid. inputs must be positive, whole numbers."




    Private Sub mnuZoomDecrease_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZoomDecrease.Click

        ' Stops shrinking once the current size is under 2 points. For example, 2.0 goes down to
        ' 1.25, and the next click does nothing.
        If txtResult.Font.SizeInPoints < 2 Then
            Exit Sub
        End If

        fontSizeMem = fontSizeMem - 0.75
        Dim newfont2 As New Drawing.Font("Courier New", fontSizeMem, Drawing.FontStyle.Regular)
        txtResult.Font = newfont2

    End Sub

    Private Sub MnuZoomIncrease_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuZoomIncrease.Click

        fontSizeMem = fontSizeMem + 0.75
        Dim newfont1 As New Drawing.Font("Courier New", fontSizeMem, Drawing.FontStyle.Regular)
        txtResult.Font = newfont1

    End Sub

    Private Sub frmRandWindow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        With Me
            ' Centers the form horizontally on the primary screen and puts it at the top edge.
            .Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
            .Top = 0
        End With

        ' Setting the checkboxes here fires their CheckedChanged handlers, which copy the values
        ' into the RAND_Option fields.
        cbUnique.Checked = CBool(Str_Config(22))
        txtLowest.Text = Str_Config(23)
        txtHighest.Text = Str_Config(24)
        txtQuantity.Text = Str_Config(25)

        cbMapNames.Checked = CBool(Str_Config(26))
        cbWrapText.Checked = CBool(Str_Config(27))

        ' The saved map file path is used only if the file still exists, because Dir returns an
        ' empty string for a missing file.
        If Str_Config(30) <> "" And FileSystem.Dir(Str_Config(30)) <> "" Then
            MapFile_Path = Str_Config(30)
        End If

        mnuSaveOutput.Enabled = False
        mnuPrintOutput.Enabled = False

        fontSizeMem = CDec(txtResult.Font.SizeInPoints)
        CommonDialog1Save.InitialDirectory = App_root

        form_loaded = True

    End Sub

    Private Sub frmRandWindow_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        ' cmdDoIt is disabled only while numbers are being generated. Because of the DoEvents
        ' call, the window could otherwise close in the middle of a run, so closing is refused
        ' until the run finishes.
        If cmdDoIt.Enabled = True Then
            SaveConfig()
            frmRandHelp.Close()
        Else
            Cancel = True
        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub CopyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripButton.Click

        Dim ClipString As String = ""
        If txtResult.SelectionLength > 0 Then
            ClipString = txtResult.SelectedText
        End If
        ' With no selection, an empty string is passed to Set_Clipboard.
        Set_Clipboard(ClipString)

    End Sub

    Private Sub mnuSaveOutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveOutput.Click, SaveToolStripButton2.Click

        On Error GoTo SaveAs_Click_Error

        Dim return_Value As Integer

        Dim attr As Microsoft.VisualBasic.FileAttribute
        CommonDialog1Save.Filter = "Plain Text (*.txt)|*.txt"
        return_Value = CommonDialog1Save.ShowDialog

        ' A ShowDialog result of 2 is DialogResult.Cancel, so the file is written only when the
        ' user confirms.
        If Not return_Value = 2 Then
            txtResult.SaveFile(CommonDialog1Save.FileName, RichTextBoxStreamType.PlainText)
        End If
        Exit Sub

SaveAs_Click_Error:
        ' The error handler checks the attributes of the chosen file, where it exists, to tell a
        ' read-only file from other save failures.
        If System.IO.File.Exists(CommonDialog1Save.FileName) Then attr = FileSystem.GetAttr(CommonDialog1Save.FileName)
        ' If the file doesn't exist, attr keeps its zero default and the generic save error is
        ' shown.
        If (attr And Microsoft.VisualBasic.FileAttribute.ReadOnly) = Microsoft.VisualBasic.FileAttribute.ReadOnly Then
            MsgBox("File is Read-Only")
        Else
            MsgBox("Save Error: " & Err.Description)
        End If

    End Sub

    Private Sub mnuSelectMapFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectMapFile.Click

        On Error GoTo MapFile_Error

        'If MapFile is not in the Map folder then show the Map folder
        'if the Map folder is not there, then show the Simple Solver folder

        CommonDialog1Open.Filter = "Plain Text (*.txt)|*.txt"
        If FileSystem.Dir(App_root + "\MapFile", FileAttribute.Directory) <> "" Then
            CommonDialog1Open.InitialDirectory = App_root + "\MapFile"
        Else
            CommonDialog1Open.InitialDirectory = App_root
        End If
        Dim return_Value As Integer = CommonDialog1Open.ShowDialog

        ' Cancel leaves the current map file unchanged. Otherwise the path is saved in
        ' Str_Config(30) so later sessions restore it.
        If return_Value <> 2 Then
            MapFile_Path = CommonDialog1Open.FileName
            Str_Config(30) = MapFile_Path
        End If
        Exit Sub

MapFile_Error:
        MsgBox("Select Error: " & Err.Description)
    End Sub

    Private Sub mnuRandHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRandHelp.Click, HelpToolStripButton.Click
        If File_Exists(RAND_Help_File_PathName, True) = True Then
            frmRandHelp.Show()
            frmRandHelp.Focus()
        End If
    End Sub

    Private Sub mnuWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWeb.Click
        Launch_Address("http://www.tools-home.example/")
    End Sub

    Private Sub mnuSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSupport.Click
        Launch_Address("mailto:support@tools-home.example?subject=Simple Solver Comments")
    End Sub

    Private Sub mnuOverview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOverview.Click
        If File_Exists(SS_Overview_File_PathName, True) = True Then
            frmSS_Overview.Show()
            frmSS_Overview.Focus()
        End If
    End Sub

    Private Sub mnuTutorial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTutorial.Click

        Launch_Tutorial()

    End Sub

    Private Sub mnuAboutSS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAboutSS.Click
        About_SS()
    End Sub

    ''' <summary>
    ''' This handler and the ones below write each input to its Str_Config slot as it changes, so
    ''' SaveConfig always stores the current form state.
    ''' </summary>
    Private Sub cbUnique_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUnique.CheckedChanged
        RAND_Option_Unique = cbUnique.Checked
        Str_Config(22) = CStr(RAND_Option_Unique)
    End Sub

    Private Sub txtLowest_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLowest.TextChanged
        Str_Config(23) = txtLowest.Text
    End Sub

    Private Sub txtHighest_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHighest.TextChanged
        Str_Config(24) = txtHighest.Text
    End Sub

    Private Sub txtQuantity_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtQuantity.TextChanged
        Str_Config(25) = txtQuantity.Text
    End Sub

    Private Sub cbMapNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMapNames.CheckedChanged
        RAND_Option_MapNames = cbMapNames.Checked
        Str_Config(26) = CStr(RAND_Option_MapNames)
    End Sub

    Private Sub cbWrapText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbWrapText.CheckedChanged
        RAND_Option_WrapText = cbWrapText.Checked
        Str_Config(27) = CStr(RAND_Option_WrapText)
    End Sub

    Private Sub cmdDoIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDoIt.Click

        On Error GoTo Block_Input_Error

        ' Blocks a second run while one is in progress. The button is then greyed out, and
        ' DoEvents repaints it before the long loop starts.
        If cmdDoIt.Enabled = False Then Exit Sub
        cmdDoIt.Enabled = False
        cmdDoIt.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        System.Windows.Forms.Application.DoEvents()
        SaveToolStripButton2.Enabled = True
        PrintPreviewToolStripButton2.Enabled = True
        PrintToolStripButton2.Enabled = True
        mnuSaveOutput.Enabled = True
        mnuPrintOutput.Enabled = True
        ' Str_Config is written out at each run, before the inputs are checked.
        Str_Config(1) = "RAND"
        SaveConfig()

        Dim Rand_Error_Detected As Boolean = False

        txtResult.Text = ""

        ' The checks are an ElseIf chain, so only the first failing rule is reported. Any CInt
        ' conversion that fails jumps to Block_Input_Error.
        If Not IsNumeric(txtLowest.Text) Or Not IsNumeric(txtHighest.Text) Then
            txtResult.Text = "Lowest/Highest must be positive or negative numbers" & vbCrLf
            Rand_Error_Detected = True
        ElseIf CInt(txtLowest.Text) < RandMin Or
               CInt(txtLowest.Text) > RandMax Or
               CInt(txtHighest.Text) < RandMin Or
               CInt(txtHighest.Text) > RandMax Then
            txtResult.Text = txtResult.Text + "Lowest/Highest must be number from " + CStr(RandMin) + " To " + CStr(RandMax)
            Rand_Error_Detected = True
        ElseIf CInt(txtHighest.Text) - CInt(txtLowest.Text) < 0 Then
            txtResult.Text = txtResult.Text + "Highest must be >= Lowest" + vbCrLf
            Rand_Error_Detected = True
        ElseIf Not IsNumeric(txtQuantity.Text) Then
            txtResult.Text = txtResult.Text + "Quantity must be a positive number" + vbCrLf
            Rand_Error_Detected = True
        ElseIf CInt(txtQuantity.Text) < 1 Or CInt(txtQuantity.Text) > RandQty Then
            txtResult.Text = txtResult.Text + "Quantity must be a positive number from 1 To " +
                CStr(RandQty) + vbCrLf
            Rand_Error_Detected = True
        ElseIf CInt(txtQuantity.Text) > RandQty Then
            txtResult.Text = txtResult.Text + "Quantity is greater than " + CStr(RandQty)
            Rand_Error_Detected = True
        ElseIf RAND_Option_Unique = True And
            CInt(txtQuantity.Text) > (CInt(txtHighest.Text) - CInt(txtLowest.Text) + 1) Then
            txtResult.Text = txtResult.Text + "Quantity is too large with Unique option"
            Rand_Error_Detected = True
        End If

        Dim Constraint_selected As Boolean = False

        Dim Random_Number_Selection As Integer
        Dim LoopControl As Integer

        Dim counter As Integer = 1
        Dim Number_of_Rand_Numbers_Result As Integer = 0
        Dim output_numbers As New Text.StringBuilder("", 75000)

        ' On a validation error, the loop is skipped and only the button is re-enabled, which
        ' leaves the message in txtResult.
        If Rand_Error_Detected Then GoTo onexit

        Random_Lowest = CType(txtLowest.Text, Single)
        Random_Highest = CType(txtHighest.Text, Single)
        Random_Quantity = CType(txtQuantity.Text, Integer)
        Random_Discard_Repeated_Numbers = RAND_Option_Unique

        ' For example, Lowest 1, Highest 6, Quantity 3 with Unique and map names gives the header
        ' "1 6 3 : UNIQUE MAP-NAMES". Without Unique it gives "1 6 3: NO CONSTRAINTS".
        RAND_Header = CStr(Random_Lowest) + " " + CStr(Random_Highest) + " " + CStr(Random_Quantity)

        If RAND_Option_Unique Then
            RAND_Header = RAND_Header + " : UNIQUE"
            Constraint_selected = True
        End If

        If Constraint_selected = False Then
            RAND_Header = RAND_Header + ": NO CONSTRAINTS"
        End If

        If RAND_Option_MapNames Then
            RAND_Header = RAND_Header + " MAP-NAMES"
        End If

        txtResult.Text = RAND_Header + vbCrLf + vbCrLf + "Working... "
        txtResult.Refresh()

        ' Each slot starts as its own index as text, so any number without a map line prints as
        ' itself.
        For LoopControl = 1 To RandQty
            Map_Array(LoopControl) = CStr(LoopControl)
        Next 'LoopControl

        ' Each non-blank line N of the map file replaces the name for number N. Blank lines keep
        ' the number, and only the first RandQty lines are read.
        If cbMapNames.Checked And File_Exists(MapFile_Path, False) Then
            ReadFile(MapFile_Path)
            Dim Last_Line As Integer = RandQty
            If InArray_LineNumber < Last_Line Then
                Last_Line = InArray_LineNumber
            End If
            For LoopControl = 1 To Last_Line
                If Trim(Input_Array(LoopControl)) <> "" Then
                    Map_Array(LoopControl) = RTrim(Input_Array(LoopControl))
                End If
            Next 'LoopControl
        End If

        ' The padding width comes from the typed texts, not the parsed values. For example, "-50"
        ' and "100" both give a width of 3.
        Max_length_of_Rand_string = 0
        If Len(txtLowest.Text) > Max_length_of_Rand_string Then
            Max_length_of_Rand_string = Len(txtLowest.Text)
        End If
        If Len(txtHighest.Text) > Max_length_of_Rand_string Then
            Max_length_of_Rand_string = Len(txtHighest.Text)
        End If

        counter = 1
        Number_of_Rand_Numbers_Result = 0

        Randomize()

        While True  '---- Exit this loop when required numbers have been generated
            Dim x As Single = Rnd()
            ' Rnd returns a value from 0 up to but not including 1, and Int rounds down. For 1 to
            ' 6, 6*x+1 falls in [1,7) and gives 1 to 6. For -3 to 2, 6*x-3 falls in [-3,3) and
            ' gives -3 to 2.
            Random_Number_Selection = Int(((Random_Highest - Random_Lowest) + 1) * x + Random_Lowest)
            Dim Duplicated_No_Detected As Boolean = False

            ' The draw is compared only with the accepted numbers stored in slots 1 to counter-1.
            ' A repeat is thrown away and the loop draws again.
            If Random_Discard_Repeated_Numbers Then
                For LoopControl = 1 To counter - 1
                    If Random_Number_Array(LoopControl) = Random_Number_Selection Then
                        Duplicated_No_Detected = True
                        Exit For
                    End If
                Next
            End If

            If Not Duplicated_No_Detected Then
                Number_of_Rand_Numbers_Result = Number_of_Rand_Numbers_Result + 1
                Dim Save_Number_String As String
                Dim Space_String As String

                If RAND_Option_MapNames Then
                    ' Zero and negative numbers have no map slot, so they print as numbers even in
                    ' map-names mode.
                    If Random_Number_Selection <= 0 Then
                        Save_Number_String = "  " + CStr(Random_Number_Selection)
                    Else
                        Save_Number_String = "  " + Map_Array(Random_Number_Selection)
                    End If
                Else
                    ' Right-aligns the number. With a width of 3, the number 7 gets 2+3-1 = 4
                    ' spaces, giving a 5-character field.
                    Space_String = Space(CInt(2 + Max_length_of_Rand_string - Len(CStr(Random_Number_Selection))))
                    Save_Number_String = Space_String + CStr(Random_Number_Selection)
                End If

                ' Wrap mode trims the padding because its entries are joined by single spaces
                ' rather than lined up in a column.
                If RAND_Option_WrapText Then
                    Random_Number_Result_Array(Number_of_Rand_Numbers_Result) = Trim(Save_Number_String)
                Else
                    Random_Number_Result_Array(Number_of_Rand_Numbers_Result) = Save_Number_String
                End If

                ' The final accepted number isn't stored in Random_Number_Array, because the loop
                ' ends and no later draw needs to compare against it.
                If counter = Random_Quantity Then
                    Exit While 'We are done
                Else
                    Random_Number_Array(counter) = Random_Number_Selection
                    counter = counter + 1
                End If
            End If
        End While

        Dim Terminator_String As String
        If RAND_Option_WrapText Then
            Terminator_String = " "
        Else
            Terminator_String = vbCrLf
        End If

        ' The output starts with the header and the count of numbers produced, then a blank line,
        ' then the entries, which are stored from index 1.
        output_numbers.Append(RAND_Header + "     " + CStr(Number_of_Rand_Numbers_Result) + " Random Number" + s_null(Number_of_Rand_Numbers_Result) + vbCrLf + vbCrLf)

        For LoopControl = 1 To Number_of_Rand_Numbers_Result
            output_numbers.Append(Random_Number_Result_Array(LoopControl) + Terminator_String)
        Next
        If RAND_Option_WrapText Then
            output_numbers.Append(vbCrLf)
        End If

        Dim Output_String As String
        If RAND_Option_MapNames Then
            Output_String = "name"
        Else
            Output_String = "number"
        End If
        output_numbers.Append(vbCrLf + " (" + CStr(Random_Quantity) + ") Random " + Output_String + s_null(Random_Quantity))

        txtResult.Text = output_numbers.ToString
        ' The line and column indicator is shown only when each number is on its own line.
        StatusLabel3.Visible = Not (RAND_Option_WrapText)

onexit:
        txtResult.Focus()
        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(0, Byte))

        Exit Sub

' Any runtime error during checking or generation shows its message and re-enables the button. Any
' partial text stays in txtResult.
Block_Input_Error:

        MsgBox(Err.Description)
        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(0, Byte))

        Exit Sub


    End Sub

    Private Sub PageSetupToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripButton.Click
        mnuPageSetup_Click(Me, Nothing)

    End Sub

    Private Sub mnuPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageSetup.Click

        With PageSetupDialog1
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With

        Try
            If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PrintPreviewToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripButton2.Click

        PrintPreview(txtResult)

    End Sub

    Private Sub PrintPreview(ByVal rtBox As System.Windows.Forms.RichTextBox)

        ' The selection option is offered only when text is selected. The chosen range and the
        ' text are stored for PrintDocument1_PrintPage to read.
        PrintDialog1.AllowSelection = (rtBox.SelectionLength > 0)

        print_text_all = rtBox.Text
        If rtBox.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.Selection
            print_text_selected = rtBox.SelectedText
        Else
            PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
        End If

        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub mnuPrintOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintOutput.Click
        Print(txtResult)
    End Sub

    Private Sub PrintToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton2.Click

        ' The toolbar button shows the older-style print dialog, and the setting is restored
        ' afterwards for the menu command.
        PrintDialog1.UseEXDialog = False
        Print(txtResult)
        PrintDialog1.UseEXDialog = True

    End Sub

    Private Sub Print(ByVal rtBox As System.Windows.Forms.RichTextBox)

        PrintDialog1.AllowSelection = (rtBox.SelectionLength > 0)

        print_text_all = rtBox.Text
        If rtBox.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.Selection
            print_text_selected = rtBox.SelectedText
        Else
            PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
        End If

        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub

    ''' <summary>
    ''' The offset into the print text where the next page begins. It persists across PrintPage
    ''' calls and is reset to 0 after the last page.
    ''' </summary>
    Dim print_char_pos As Integer

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim font As New Drawing.Font(txtResult.Font.Name, txtResult.Font.Size)
        Dim lines_per_page As Integer
        Dim chars_fitted, lines_filled, Left_Margin, Top_Margin As Integer
        Dim print_text As String
        Dim line_height, Line_Width As Integer
        Dim rect_print As RectangleF
        Dim format As StringFormat

        With PrintDocument1.DefaultPageSettings
            line_height = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            Line_Width = .PaperSize.Width - .Margins.Left - .Margins.Right
            Left_Margin = .Margins.Left
            Top_Margin = .Margins.Top
        End With

        ' In landscape, the usable height and width swap, so the values are swapped to match the
        ' paper's orientation.
        If PrintDocument1.DefaultPageSettings.Landscape Then
            Dim y As Integer = line_height
            line_height = Line_Width
            Line_Width = y
        End If

        lines_per_page = CInt(line_height / font.Height)

        rect_print = New RectangleF(Left_Margin, Top_Margin, Line_Width, line_height)
        ' LineLimit keeps partly visible lines off the page, so chars_fitted counts only whole
        ' lines and the next page repeats no text.
        format = New StringFormat(StringFormatFlags.LineLimit)

        If PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.Selection Then
            print_text = print_text_selected
        Else
            print_text = print_text_all
        End If

        ' Measures with the same font, size and format used to draw, so chars_fitted marks where
        ' the next page starts. With 10,000 characters and 3,000 per page, pages begin at offsets
        ' 0, 3,000, 6,000 and 9,000. Mid is 1-based, hence print_char_pos + 1.
        e.Graphics.MeasureString(Mid(
            print_text, print_char_pos + 1),
            font,
            New SizeF(Line_Width, line_height),
            format, chars_fitted, lines_filled)

        'Print this page
        e.Graphics.DrawString(Mid(print_text, print_char_pos + 1), font, Brushes.Black, rect_print, format)
        font.Dispose() : format.Dispose()

        print_char_pos = print_char_pos + chars_fitted
        ' While text remains, HasMorePages asks for another page. After the last page, the offset
        ' goes back to 0 for the next print job.
        If print_char_pos < print_text.Length Then  'This checks for all text done
            e.HasMorePages = True 'This says to keep printing
        Else
            e.HasMorePages = False
            print_char_pos = 0
        End If

    End Sub


    Private Sub txtResult_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtResult.MouseUp
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ' On right-click, the Copy item in the context menu is enabled only when text is
            ' selected.
            CopyToolStripMenuItem.Enabled = (txtResult.SelectionLength > 0)
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click

        Dim ClipString As String = ""
        If txtResult.SelectionLength > 0 Then
            ClipString = txtResult.SelectedText
        End If
        Set_Clipboard(ClipString)

    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        txtResult.SelectionStart = 0
        ' A length far beyond any generated text, so the selection runs from the start to the end.
        txtResult.SelectionLength = 10000000

    End Sub

    Private Sub ToolStripComboBox1_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.DropDown

        ToolStripComboBox1_Change_in_Process = True
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        Dim temp_object As Object
        temp_object = ToolStripComboBox1.SelectedItem

        ' Choosing another tool opens its window. Choosing "Random" only sets a flag so that this
        ' window stays open.
        If temp_object = "Boolean" Then
            frmBoolWindow.Show()
            frmBoolWindow.Focus()
        ElseIf temp_object = "Permutation" Then
            frmPermWindow.Show()
            frmPermWindow.Focus()
        ElseIf temp_object = "Random" Then
            ToolStripComboBox1_Select_Self = True
        ElseIf temp_object = "Simulation" Then
            frmSimWindow.Show()
            frmSimWindow.Focus()
        ElseIf temp_object = "Synthesis" Then
            frmSynWindow.Show()
            frmSynWindow.Focus()
        End If

        ' If nothing has been generated yet and another tool was picked, this window and its help
        ' window close, so the other tool replaces it.
        If RAND_Header = "" And Not ToolStripComboBox1_Select_Self Then
            frmRandHelp.Close()
            Me.Close()
        End If

        ToolStripComboBox1_Select_Self = False
        ToolStripComboBox1_Change_in_Process = False

    End Sub

    Private Sub txtResult_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResult.SelectionChanged
        ' Line and column are shown counting from 1, taken from the caret position in txtResult.
        StatusLabel3.Text = "Ln " + FormatNumber(txtResult.GetLineFromCharIndex(txtResult.SelectionStart) + 1, 0) +
            "   Col " + CStr(txtResult.SelectionStart - txtResult.GetFirstCharIndexOfCurrentLine + 1)
    End Sub


    Private Sub Update_Form_Caption()
        Dim The_Form_Graphic As Drawing.Graphics = Me.CreateGraphics
        Dim font As Drawing.Font
        Dim sizef As New SizeF
        font = New Font("Arial", 9.75, FontStyle.Bold)
        sizef = The_Form_Graphic.MeasureString(" " + MapFile_Path + Rd_only(MapFile_Path), font)
        ' If the full path plus its suffix won't fit in the form width minus 105 pixels, only the
        ' file name after the last backslash is shown.
        If sizef.Width >= Me.Width - 105 Then
            Me.Text = " " + Mid(MapFile_Path, InStrRev(MapFile_Path, "\") + 1) + Rd_only(MapFile_Path)
        Else
            Me.Text = " " + MapFile_Path + Rd_only(MapFile_Path)
        End If
        The_Form_Graphic.Dispose()
        font.Dispose()

    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim MapFile_Exists As Boolean
        ' Resets the selector text to "Random" on each tick unless its list is open, so the
        ' selector always names this tool.
        If Not ToolStripComboBox1_Change_in_Process Then
            ToolStripComboBox1.Text = "Random"
        End If
        CopyToolStripButton.Enabled = (txtResult.SelectionLength > 0)

        ' The map-names option can be used only while the map file exists, and the caption shows
        ' that file or, without one, the tool's title.
        MapFile_Exists = File_Exists(MapFile_Path, False)
        cbMapNames.Enabled = MapFile_Exists

        If MapFile_Exists Then
            Update_Form_Caption()
        Else
            Me.Text = " Random Number Generator"
        End If

    End Sub


End Class
