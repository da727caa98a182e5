''' <summary>
''' Generates every sequence of a chosen length drawn from the numbers 1 to N and shows them in a
''' rich text box that can be copied, saved and printed; the sequences can optionally be restricted
''' to non-decreasing, non-increasing or repeat-free ones. cmdDoIt_Click validates the two input
''' boxes and builds a header holding the unconstrained count and the constrained count from
''' Calc_Num_Permutations. When listing is chosen, it fills Map_Array with labels and then calls
''' Visit_Setup_and_Run, which drives the recursive Visit_cps. Visit_cps keeps the current sequence
''' in Perm_number and per-number use counts in Tag_cnt, checks each candidate with Curr_Number_OK,
''' and sends finished lines through Write_Perm to put_line_mgr, which batches text in StrBuffer
''' before moving it into StrBuf_All. The option check boxes mirror their state into fields and into
''' Str_Config entries 12 to 21, and pm_Fall_thru_and_Terminate stops generation early.
''' </summary>
Friend Class frmPermWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cap on characters in StrBuf_All; Visit_cps stops generating once the flushed text reaches
    ''' it.
    ''' </summary>
    Const Perm_Byte_Limit As Integer = 10000000

    ''' <summary>
    ''' Extra spaces added after the widest label in aligned label output; with 1, each column is
    ''' one character wider than its longest label.
    ''' </summary>
    Dim num_spaces As Integer = 1

    ''' <summary>
    ''' Stop flag read at the top of each Visit_cps loop pass. It is set when the cap is reached or
    ''' when a close is attempted while cmdDoIt is disabled, and it is cleared before each listing
    ''' run.
    ''' </summary>
    Dim pm_Fall_thru_and_Terminate As Boolean = False

    ''' <summary>
    ''' Characters currently held in StrBuffer, counting two per line for the line break; when it
    ''' passes StrBuf_char_cnt_Max the buffer is moved into StrBuf_All.
    ''' </summary>
    Dim StrBuf_char_count As Integer = 0
    ''' <summary>
    ''' Also sizes Perm_number, Tag_cnt and both dimensions of n_w_array, so indices 0 to 999 are
    ''' valid; the input limit of 999 in cmdDoIt_Click stays within this.
    ''' </summary>
    Const StrBuf_char_cnt_Max As Integer = 1000
    Dim StrBuffer As New System.Text.StringBuilder("", 2000)
    ''' <summary>
    ''' Holds the full output text of a run; its length is what Perm_Byte_Limit is compared against.
    ''' </summary>
    Dim StrBuf_All As New System.Text.StringBuilder("", 1000000)
    Public DUMMY As Boolean

    ''' <summary>
    ''' Path of the label file; it stays empty until a file named in config entry 71 exists or one
    ''' is picked from the menu.
    ''' </summary>
    Dim MapFile_Path As String = ""

    ''' <summary>
    ''' Value of Timer at the start of a listing run, used for the processing time line.
    ''' </summary>
    Private Start_Time As Double = 0

    ''' <summary>
    ''' Working table for Calc_Num_Permutations, indexed (number count, group size); only the cells
    ''' the chosen formula needs are refilled on each call.
    ''' </summary>
    Dim n_w_array(StrBuf_char_cnt_Max - 1, StrBuf_char_cnt_Max - 1) As Double

    ''' <summary>
    ''' These option flags mirror their check boxes and are set only in the CheckedChanged handlers.
    ''' </summary>
    Dim PERM_Option_Sort As Boolean = False
    Dim PERM_Option_RevSort As Boolean = False
    Dim PERM_Option_Unique As Boolean = False
    Dim PERM_Option_Show As Boolean = False
    Dim PERM_Option_Start_at_0 As Boolean = False
    Dim PERM_Option_MapNames As Boolean = False
    Dim PERM_Option_Align As Boolean = False
    Dim PERM_Option_Space As Boolean = False
    ''' <summary>
    ''' Summary (group description and counts) shown above the output. The tool selector also tests
    ''' it: empty means no run has been done in this form.
    ''' </summary>
    Dim PERM_Header As String = ""
    ''' <summary>
    ''' File name built from the options, for example "PERM 5^3 SORT.txt".
    ''' </summary>
    Dim PERM_Save_File As String = ""
    Dim Perm_Num_Inputs As Integer = 0
    Dim Perm_Output_Width As Integer = 0
    ''' <summary>
    ''' N^W for the current inputs, held as Double so large results such as 999^99 do not overflow.
    ''' </summary>
    Dim Number_of_Permutations_Max As Double = 0
    Dim Number_of_Permutations_Constrained As Double = 0
    Dim form_loaded As Boolean = False

    Dim print_text_all As String
    Dim print_text_selected As String

    ''' <summary>
    ''' Working values set in Curr_Number_OK for the current comparison.
    ''' </summary>
    Dim Prev_number As Integer = 0
    Dim Curr_number As Integer = 0
    ''' <summary>
    ''' Src_count is how many values each position may take, Snk_count how many positions a sequence
    ''' has, and TOTAL counts the sequences accepted.
    ''' </summary>
    Dim Src_count As Integer = 0
    Dim Snk_count As Integer = 0
    Dim TOTAL As Integer = 0

    ''' <summary>
    ''' Perm_number(c) holds the value currently placed at position c; index 0 is unused. Tag_cnt(v)
    ''' counts how many earlier positions of the current prefix hold v, which the Unique check
    ''' reads.
    ''' </summary>
    Dim Perm_number(StrBuf_char_cnt_Max - 1) As Integer
    Dim Tag_cnt(StrBuf_char_cnt_Max - 1) As Integer
    ''' <summary>
    ''' Label shown for each number; entries 1 to 999 are reset on every listing run.
    ''' </summary>
    Dim Map_Array(1000) As String
    ''' <summary>
    ''' Length of the longest label among the first Perm_Num_Inputs entries, used for column
    ''' alignment.
    ''' </summary>
    Dim Max_length_of_Perm_string As Long = 0

    ''' <summary>
    ''' True between the selector's drop-down opening and its selection, so Timer1_Tick does not
    ''' overwrite the text mid-choice; Select_Self marks that this tool was picked again, so the
    ''' form stays open.
    ''' </summary>
    Dim ToolStripComboBox1_Change_in_Process As Boolean = False
    Dim ToolStripComboBox1_Select_Self As Boolean = False

    ''' <summary>
    ''' Current output font size, kept apart from the font itself so each zoom step of 0.75 builds
    ''' on the previous value.
    ''' </summary>
    Dim fontSizeMem As Decimal

    Private Sub mnuZoomDecrease_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZoomDecrease.Click

        ' The floor check reads the actual font size, so from 2 points one more step is allowed
        ' and the size can reach 1.25 points.
        If txtResult.Font.SizeInPoints >= 2 Then
            fontSizeMem = CType(fontSizeMem - 0.75, Decimal)
            ' Each zoom step rebuilds the font as regular Courier New, keeping output columns
            ' fixed-width.
            Dim fn As New System.Drawing.Font("Courier New", CSng(fontSizeMem), System.Drawing.FontStyle.Regular)
            txtResult.Font = fn
        End If

    End Sub

    Private Sub MnuZoomIncrease_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuZoomIncrease.Click

        fontSizeMem = CType(fontSizeMem + 0.75, Decimal)
        Dim fn As New System.Drawing.Font("Courier New", CSng(fontSizeMem), System.Drawing.FontStyle.Regular)
        txtResult.Font = fn

    End Sub

    Private Sub frmPermWindow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Centers the form horizontally on the primary screen and pins it to the top edge.
        Me.Left = CInt((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
        Me.Top = 0

        ' Setting Checked from saved config fires each CheckedChanged handler when the value
        ' changes, which sets the matching option field and writes the value back; if both sort
        ' flags were saved as true, the reverse-sort handler then clears plain sort.
        cbSort.Checked = CBool(Str_Config(12))
        cbRevSort.Checked = CBool(Str_Config(13))
        cbUnique.Checked = CBool(Str_Config(14))
        cbTest_q.Checked = CBool(Str_Config(15))
        txtPermNumInputs.Text = Str_Config(16)
        txtPermOutputSize.Text = Str_Config(17)
        cbStart_0.Checked = CBool(Str_Config(18))
        cbMapNames.Checked = CBool(Str_Config(19))
        cbAlign.Checked = CBool(Str_Config(20))
        cbSpace.Checked = CBool(Str_Config(21))

        ' A saved label file is kept only if Dir still finds it.
        If Str_Config(71) <> "" And Dir(Str_Config(71)) <> "" Then       'Updated in 3.3
            MapFile_Path = Str_Config(71)
        End If

        ' Save and print stay off until the first run enables them.
        mnuSaveOutput.Enabled = False
        mnuPrintOutput.Enabled = False

        ' Seeds zoom tracking with the designer font size.
        fontSizeMem = CType(txtResult.Font.SizeInPoints, Decimal)
        CommonDialog1Save.InitialDirectory = App_root

        form_loaded = True

    End Sub

    Private Sub frmPermWindow_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = False

        ' A disabled cmdDoIt means a run is in progress, so the close is cancelled and the stop
        ' flag is set instead, letting Visit_cps unwind. Otherwise the settings are saved and the
        ' help window closes with this one.
        If cmdDoIt.Enabled Then
            SaveConfig()
            frmPermHelp.Close()
        Else
            Cancel = True
            pm_Fall_thru_and_Terminate = True

        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub CopyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripButton.Click

        Dim clip As String = ""
        ' Copies only the selection; with none, an empty string is passed.
        If txtResult.SelectionLength > 0 Then clip = txtResult.SelectedText
        Set_Clipboard(clip)

    End Sub

    Private Sub mnuSaveOutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveOutput.Click, SaveToolStripButton2.Click

        ' Any failure in the dialog or the save jumps to L0.
        On Error GoTo L0

        CommonDialog1Save.Filter = "Plain Text (*.txt)|*.txt"
        Dim response As Integer = CommonDialog1Save.ShowDialog

        If response = System.Windows.Forms.DialogResult.Cancel Then : Exit Sub : End If
        txtResult.SaveFile(CommonDialog1Save.FileName, RichTextBoxStreamType.PlainText)

        Exit Sub

' A read-only target gets its own message; other failures show the error description.
L0:     If System.IO.File.Exists(CommonDialog1Save.FileName) AndAlso (GetAttr(CommonDialog1Save.FileName) And FileAttribute.ReadOnly) = FileAttribute.ReadOnly Then          'Updated in 3.3
            MsgBox("File is Read-Only")
        Else
            MsgBox("Save Error: " & Err.Description)
        End If

    End Sub

    Private Sub mnuSelectMapFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectMapFile.Click

        'Updated for 3.3 to select a MapFile from within the program

        On Error GoTo L0

        CommonDialog1Open.Filter = "Plain Text (*.txt)|*.txt"

        ' Opens in the MapFile folder under the app root when it exists, otherwise in the root.
        If Dir(App_root & "\MapFile", FileAttribute.Directory) <> "" Then
            CommonDialog1Open.InitialDirectory = App_root & "\MapFile"
        Else
            CommonDialog1Open.InitialDirectory = App_root
        End If

        Dim response As Integer = CommonDialog1Open.ShowDialog

        If response = System.Windows.Forms.DialogResult.Cancel Then : Exit Sub : End If
        ' The chosen path is also stored in config entry 71, so the next load restores it; the
        ' caption and the label check box pick it up on the next timer tick.
        MapFile_Path = CommonDialog1Open.FileName
        Str_Config(71) = MapFile_Path

        Exit Sub

L0:     MsgBox("Select Error: " & Err.Description)

    End Sub

    Private Sub mnuPermHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPermHelp.Click, HelpToolStripButton.Click

        ' The help form is shown only when its help file is found.
        If File_Exists(PERM_Help_File_PathName, True) Then
            frmPermHelp.Show()
            frmPermHelp.Focus()
        End If

    End Sub

    Private Sub mnuWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWeb.Click

        Launch_Address("http://home.example/tools/")

    End Sub

    Private Sub mnuSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSupport.Click

        Launch_Address("mailto:support@mail.example?subject=Simple Solver Comments")

    End Sub

    Private Sub mnuOverview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOverview.Click

        If File_Exists(SS_Overview_File_PathName, True) Then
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

    Private Sub cbSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSort.CheckedChanged

        PERM_Option_Sort = cbSort.Checked
        Str_Config(12) = CStr(PERM_Option_Sort)
        ' Sort and reverse sort exclude each other: checking one unchecks the other, whose handler
        ' then updates its own field and config entry.
        If cbSort.Checked Then : cbRevSort.Checked = False : End If       'Updated for version 3.3

    End Sub

    Private Sub cbRevSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRevSort.CheckedChanged

        PERM_Option_RevSort = cbRevSort.Checked
        Str_Config(13) = CStr(PERM_Option_RevSort)
        If cbRevSort.Checked Then : cbSort.Checked = False : End If       'Updated for version 3.3

    End Sub

    Private Sub cbUnique_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUnique.CheckedChanged

        PERM_Option_Unique = cbUnique.Checked
        Str_Config(14) = CStr(PERM_Option_Unique)

    End Sub

    Private Sub cbTest_q_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTest_q.CheckedChanged

        PERM_Option_Show = cbTest_q.Checked
        Str_Config(15) = CStr(PERM_Option_Show)

    End Sub

    ''' <summary>
    ''' Text is stored raw; validation happens only in cmdDoIt_Click.
    ''' </summary>
    Private Sub txtPermNumInputs_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPermNumInputs.TextChanged

        Str_Config(16) = txtPermNumInputs.Text

    End Sub

    Private Sub txtPermOutputSize_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPermOutputSize.TextChanged

        Str_Config(17) = txtPermOutputSize.Text

    End Sub

    Private Sub cbStart_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbStart_0.CheckedChanged

        PERM_Option_Start_at_0 = cbStart_0.Checked
        Str_Config(18) = CStr(PERM_Option_Start_at_0)
    End Sub

    Private Sub cbMapNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMapNames.CheckedChanged

        PERM_Option_MapNames = cbMapNames.Checked
        Str_Config(19) = CStr(PERM_Option_MapNames)
        ' Label mode hides the start-at-0 choice and enables alignment. The space option is hidden
        ' when labels and alignment are both on, because Write_Perm applies padding first in that
        ' case.
        cbStart_0.Visible = Not PERM_Option_MapNames
        cbAlign.Enabled = PERM_Option_MapNames
        If PERM_Option_MapNames = False Then : cbSpace.Visible = True : End If                  'Updated for version 3.3
        If PERM_Option_MapNames And cbAlign.Checked Then : cbSpace.Visible = False : End If     'Updated for version 3.3

    End Sub

    Private Sub cbAlign_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAlign.CheckedChanged

        PERM_Option_Align = cbAlign.Checked                                                     'Updated for version 3.3
        Str_Config(20) = CStr(PERM_Option_Align)
        ' Applies the same visibility rule as cbMapNames_CheckedChanged, recomputed when alignment
        ' changes.
        cbSpace.Visible = (cbMapNames.Checked = False) Or (PERM_Option_Align = False)           'Updated for version 3.3

    End Sub

    Private Sub cbSpace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSpace.CheckedChanged

        PERM_Option_Space = cbSpace.Checked                                                     'Updated for version 3.3
        Str_Config(21) = CStr(PERM_Option_Space)

    End Sub

    Private Sub cmdDoIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDoIt.Click

        On Error GoTo L0

        ' Guards against re-entry: the button stays disabled for the length of the run, and
        ' DoEvents repaints it grey before the work starts.
        If Not cmdDoIt.Enabled Then : Exit Sub : End If

        cmdDoIt.Enabled = False
        cmdDoIt.BackColor = Color.FromArgb(224, 224, 224)
        My.Application.DoEvents()
        SaveToolStripButton2.Enabled = True
        PrintPreviewToolStripButton2.Enabled = True
        PrintToolStripButton2.Enabled = True
        mnuSaveOutput.Enabled = True
        mnuPrintOutput.Enabled = True

        ' Marks this tool in config entry 1 before the config is saved.
        Str_Config(1) = "PERM"

        SaveConfig()

        Dim errs As Boolean = False
        Dim constrained As Boolean = False
        Dim err_bad_input As Boolean = False

        ' The number box must be numeric; the group box may be empty or numeric. An empty group
        ' box makes the group size equal to the count of numbers, capped at 99: 5 numbers gives
        ' 5^5 and 200 numbers gives 200^99.
        If IsNumeric(txtPermNumInputs.Text) And (txtPermOutputSize.Text = "" Or IsNumeric(txtPermOutputSize.Text)) Then
            Perm_Num_Inputs = CInt(txtPermNumInputs.Text)
            Perm_Output_Width = Perm_Num_Inputs
            If Perm_Output_Width > 99 Then : Perm_Output_Width = 99 : End If                      'Updated for version 3.3
            ' Allowed ranges are 1 to 999 numbers and a group size of 1 to 99.
            If Perm_Num_Inputs < 1 Or Perm_Num_Inputs > 999 Then : err_bad_input = True : End If 'Updated for version 3.3

            If IsNumeric(txtPermOutputSize.Text) Then
                Perm_Output_Width = CInt(txtPermOutputSize.Text)
                If Perm_Output_Width < 1 Or Perm_Output_Width > 99 Then : err_bad_input = True : End If 'Updated for version 3.3
                ' Repeat-free sequences cannot be longer than the number of values, so 3 numbers
                ' with group size 4 and Unique is rejected.
                If Perm_Output_Width > Perm_Num_Inputs And PERM_Option_Unique Then : errs = True : End If 'Updated for version 3.3
            End If
        Else
            err_bad_input = True                                           'Updated for version 3.3
        End If

        txtResult.Text = ""

        ' Both messages can appear together, with the second appended after the first.
        If err_bad_input Then : txtResult.Text = " Numbers must be greater than 0" & vbNewLine : End If  'Updated for version 3.3
        If errs Then : txtResult.Text = txtResult.Text & " Group Size must be less/equal to Number of Digits with Unique option" : End If

        constrained = False
        If err_bad_input = True Or errs = True Then GoTo EXIT_HERE

        ' For example, 4 numbers with group size 3 gives 64 without constraints;
        ' Calc_Num_Permutations then gives 20 sorted, 4 sorted and unique, and 24 unique only.
        Number_of_Permutations_Max = (Perm_Num_Inputs ^ Perm_Output_Width)
        Number_of_Permutations_Constrained = Calc_Num_Permutations(Perm_Num_Inputs, Perm_Output_Width)

        ' Descriptor such as "4^3 SORT UNIQUE", reused in the header and the file name; with no
        ' constraint flags it reads "4^3 NO CONSTRAINTS".
        PERM_Save_File = CStr(Perm_Num_Inputs) & "^" & CStr(Perm_Output_Width)

        If PERM_Option_Sort Then : PERM_Save_File = PERM_Save_File & " SORT" : constrained = True : End If
        If PERM_Option_RevSort Then : PERM_Save_File = PERM_Save_File & " REV-SORT" : constrained = True : End If
        If PERM_Option_Unique Then : PERM_Save_File = PERM_Save_File & " UNIQUE" : constrained = True : End If
        If constrained = False Then : PERM_Save_File = PERM_Save_File & " NO CONSTRAINTS" : End If

        ' Label flags are added only when listing; START-0 is left out when labels are used,
        ' because labels replace the numbers.
        If PERM_Option_Show Then
            If PERM_Option_Start_at_0 And PERM_Option_MapNames = False Then : PERM_Save_File = PERM_Save_File & " START-0" : End If
            If PERM_Option_MapNames Then : PERM_Save_File = PERM_Save_File & " MAP-NAMES" : End If         'Updated to control 3.3
        End If

        PERM_Header = "Digits/Group = " & PERM_Save_File

        PERM_Save_File = "PERM " & PERM_Save_File & ".txt"

        ' Format_Double prints digit-grouped integers below 1e15.
        PERM_Header = PERM_Header & vbNewLine & "PERMUTATIONS w/o  constraints = " & Format_Double(Number_of_Permutations_Max)
        If constrained Then : PERM_Header = PERM_Header & vbNewLine & "PERMUTATIONS with constraints = " & Format_Double(Number_of_Permutations_Constrained) : End If

        ' Without the show option, only the header with the counts is displayed and nothing is
        ' generated.
        If PERM_Option_Show Then

            Dim Start_0_offset As Long                                     'Updated for version 3.3
            ' Default labels are the numbers themselves; with start-at-0 each is shifted down by
            ' one, so 1..N shows as 0..N-1.
            If PERM_Option_Start_at_0 = True Then : Start_0_offset = -1 : Else : Start_0_offset = 0 : End If
            Dim x As Long
            For x = 1 To 999 : Map_Array(x) = CStr(x + Start_0_offset) : Next          'Updated for version 3.3

            If PERM_Option_MapNames Then                                               'Updated to control 3.3
                If File_Exists(MapFile_Path, False) Then
                    ' After ReadFile, Input_Array and InArray_LineNumber are read as the file's
                    ' lines and their count. Only the first min(N, line count) labels are
                    ' replaced, blank lines keep the numeric label, and trailing spaces are
                    ' trimmed while leading spaces stay.
                    ReadFile(MapFile_Path)
                    Dim max_Cnt As Integer = Perm_Num_Inputs
                    If InArray_LineNumber < max_Cnt Then : max_Cnt = InArray_LineNumber : End If     'Changed from MapFile_Count

                    For x = 1 To max_Cnt
                        If Trim(Input_Array(x)) <> "" Then : Map_Array(x) = RTrim(Input_Array(x)) : End If
                    Next x
                End If
            End If

            'find the max string length
            Max_length_of_Perm_string = 0
            ' Only labels that can appear in the output count toward the width.
            For x = 1 To Perm_Num_Inputs
                If Len(Map_Array(x)) > Max_length_of_Perm_string Then : Max_length_of_Perm_string = Len(Map_Array(x)) : End If
            Next x

            ' Refresh paints the header and "Working..." immediately, before the long generation
            ' call occupies the form.
            txtResult.Text = PERM_Header & vbNewLine & vbNewLine & "Working... "
            txtResult.Refresh()
            pm_Fall_thru_and_Terminate = False

            ' Timer is seconds since midnight; the reported time is the difference from this start
            ' value.
            Start_Time = Microsoft.VisualBasic.Timer

            Visit_Setup_and_Run()
        Else
            txtResult.Text = PERM_Header
        End If

' Normal exit: puts the focus on the output and turns the button back on and green.
EXIT_HERE: txtResult.Focus()
        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = Color.FromArgb(0, 255, 0)
        Exit Sub

' On a runtime error, whatever output was generated so far, including the unflushed buffer, is
' shown.
L0:     MsgBox(Err.Description)
        If StrBuf_char_count > 0 Then : StrBuf_All.Append(StrBuffer.ToString) : End If
        txtResult.Text = StrBuf_All.ToString
        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = Color.FromArgb(0, 255, 0)

    End Sub
    ''' <summary>
    ''' Resets counters and buffers, writes the header, runs the recursive enumeration from position
    ''' 1, then appends the total and timing lines and shows the assembled text. The counts are
    ''' re-read from the text boxes, which cmdDoIt_Click has already validated.
    ''' </summary>
    Private Sub Visit_Setup_and_Run()
        'Updated for version 3.3 to handle case for no constraints - num digits and group size must be same.

        Src_count = CInt(txtPermNumInputs.Text)
        ' An empty group box reuses the width computed in cmdDoIt_Click.
        If txtPermOutputSize.Text = "" Then                       'Updated for version 3.3
            Snk_count = Perm_Output_Width
        Else
            Snk_count = CInt(txtPermOutputSize.Text)
        End If

        TOTAL = 0

        ' Both buffers must be empty before a run; otherwise the previous run's text would precede
        ' this one and count against the cap.
        StrBuffer.Remove(0, StrBuffer.Length)
        StrBuf_char_count = 0
        StrBuf_All.Remove(0, StrBuf_All.Length)

        put_line_mgr(PERM_Header)
        put_line_mgr("")
        Visit_cps(1)
        put_line_mgr("")
        put_line_mgr(" (" & Format_Double(TOTAL) & ") Permutations/Combinations")
        put_line_mgr("  Processing time = " & FormatNumber(Microsoft.VisualBasic.Timer - Start_Time, 2) & " seconds")

        ' Final flush: lines still below the batch threshold sit in StrBuffer and would be lost
        ' without this step.
        If StrBuf_char_count > 0 Then : StrBuf_All.Append(StrBuffer.ToString) : End If
        txtResult.Text = StrBuf_All.ToString

    End Sub
    ''' <summary>
    ''' Returns the count of length-w sequences over 1..n under the current options without
    ''' enumerating them; the sort-plus-unique, sort-only and unique-only cases each use their own
    ''' formula, and with no constraint the count is n^w.
    ''' </summary>
    Private Function Calc_Num_Permutations(ByRef n As Integer, ByRef w As Integer) As Double
        'recursive call was too slow, implement with this function 
        'unique x,y = discard all of the rows below y+1 from pascal's triangle and then ...
        ' result = sum of the columns of the remaining triangle
        Dim i As Integer = 0
        Dim j As Double
        Dim k As Integer = 0

        j = 0
        If (PERM_Option_Sort Or PERM_Option_RevSort) And PERM_Option_Unique Then
            ' Column 1 is i and the diagonal is 1; rows from 3 onward fill interior cells as the
            ' sum of the two cells above, so cell (i,k) equals C(i,k), the count of strictly
            ' ordered picks. For example, (4,2) = 3 + 3 = 6.
            For i = 1 To n
                n_w_array(i, 1) = i
                n_w_array(i, i) = 1
            Next
            For i = 3 To n
                For k = 2 To i - 1
                    n_w_array(i, k) = n_w_array(i - 1, k - 1) + n_w_array(i - 1, k)
                Next
            Next
            Calc_Num_Permutations = n_w_array(n, w)

        ElseIf PERM_Option_Sort Or PERM_Option_RevSort Then
            ' Non-decreasing counts use (i,k) = (i,k-1) + (i-1,k), with (i,1) = i and (1,k) = 1.
            ' For n=3 and w=2 this gives 3 + 3 = 6, matching 11, 12, 13, 22, 23 and 33.
            For i = 1 To n
                n_w_array(i, 1) = i
            Next
            For k = 1 To w
                n_w_array(1, k) = 1
            Next
            For i = 2 To n
                For k = 2 To w
                    n_w_array(i, k) = n_w_array(i, k - 1) + n_w_array(i - 1, k)
                Next
            Next
            Calc_Num_Permutations = n_w_array(n, w)

        ElseIf PERM_Option_Unique Then
            ' Falling product n(n-1)...(n-w+1); for example, n=5 and w=2 gives 5 * 4 = 20.
            j = 1
            For i = n To n - w + 1 Step -1
                j = j * CDbl(i)
            Next
            Calc_Num_Permutations = j

        Else
            Calc_Num_Permutations = n ^ w
        End If


    End Function
    ''' <summary>
    ''' Below 1e15 the value is printed with digit grouping and no decimals; larger values fall back
    ''' to CStr.
    ''' </summary>
    Private Function Format_Double(ByRef n As Double) As String

        If n < 1000000000000000 Then        'updated for version 3.3
            Format_Double = FormatNumber(n, 0)
        Else
            Format_Double = CStr(n)
        End If

    End Function
    ''' <summary>
    ''' Depth-first enumeration of position col. It tries each value 1..Src_count and keeps it if
    ''' Curr_Number_OK allows (position 1 always passes). It then either recurses into the next
    ''' position or, at the last position, writes and counts the sequence. Values are tried in
    ''' increasing order at every position, so the output comes out in lexicographic order.
    ''' </summary>
    Private Sub Visit_cps(ByRef col As Integer)

        Dim i As Integer

        For i = 1 To Src_count
            ' Checked on each pass so an early stop unwinds every level of the recursion.
            If pm_Fall_thru_and_Terminate Then : Exit Sub : End If

            Perm_number(col) = i
            If col = 1 Or Curr_Number_OK(col) Then
                If col < Snk_count Then
                    ' Marks i as used while deeper positions are tried and unmarks it afterwards,
                    ' so Tag_cnt reflects only the current prefix.
                    Tag_cnt(i) = Tag_cnt(i) + 1
                    Visit_cps(col + 1)
                    Tag_cnt(i) = Tag_cnt(i) - 1
                Else
                    ' TOTAL counts every accepted sequence, whether or not it was written.
                    If PERM_Option_Show Then : Write_Perm() : End If

                    'limit the number of permutations to 10 MB - approx. 300,000 lines of text
                    TOTAL = TOTAL + 1
                    ' The cap is compared against flushed text only, so up to one more StrBuffer
                    ' batch can follow it; the notice line goes through put_line_mgr, and the flag
                    ' ends all outer loops.
                    If StrBuf_All.Length >= Perm_Byte_Limit Then
                        put_line_mgr("* Permutation generation stopped after 10 MB of text ...")
                        pm_Fall_thru_and_Terminate = True
                        Exit Sub
                    End If

                End If

            End If

        Next

    End Sub
    ''' <summary>
    ''' Called for positions 2 and later; compares the candidate at col with the value at col-1.
    ''' Sort rejects a decrease and reverse sort rejects an increase, with sort taking precedence if
    ''' both are set. Unique rejects any value already counted in Tag_cnt for the prefix.
    ''' </summary>
    Private Function Curr_Number_OK(ByRef col As Integer) As Boolean

        Curr_Number_OK = True
        Prev_number = Perm_number(col - 1)
        Curr_number = Perm_number(col)

        If PERM_Option_Sort Then
            If Curr_number < Prev_number Then : Curr_Number_OK = False : End If
        ElseIf PERM_Option_RevSort And col > 0 Then                           'Updated for version 3.3
            If Curr_number > Prev_number Then : Curr_Number_OK = False : End If
        End If

        If PERM_Option_Unique Then
            If Tag_cnt(Curr_number) > 0 Then : Curr_Number_OK = False : End If
        End If

    End Function
    ''' <summary>
    ''' Builds one output line from positions 1..Snk_count using Map_Array labels. With labels and
    ''' alignment, each label is padded to the longest label plus num_spaces, so with a longest
    ''' label of 5, "Bob" gets 3 spaces. With the space option each label gets one leading space;
    ''' otherwise labels are joined with no separator.
    ''' </summary>
    Private Sub Write_Perm()
        Dim spaces As String                                                 'Updated for version 3.3
        Dim X As Integer
        Dim Z As Integer
        Dim z_string As String

        z_string = ""
        For X = 1 To Snk_count
            Z = Perm_number(X)
            'retrieve numbers from array and add spaces depending on number of digits

            If PERM_Option_MapNames And (PERM_Option_Align) Then                 'Updated for version 3.3, adds spaces to individual columns
                spaces = New String(" "c, CInt(Max_length_of_Perm_string + num_spaces - Len(Map_Array(Z))))
                z_string = z_string & Map_Array(Z) & spaces
            ElseIf PERM_Option_Space Then                                        'Updated for version 3.3, adds space between each column
                spaces = " "
                z_string = z_string & spaces & Map_Array(Z)
            Else
                z_string = z_string & Map_Array(Z)
            End If

        Next X

        put_line_mgr(z_string)

    End Sub

    Private Sub PageSetupToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripButton.Click

        ' The toolbar button reuses the menu handler.
        mnuPageSetup_Click(Me, Nothing)

    End Sub

    Private Sub mnuPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageSetup.Click

        With PageSetupDialog1
            ' The dialog starts from the document's current defaults and writes back only on OK.
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With


        Try
            If PageSetupDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub PrintPreviewToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripButton2.Click

        PrintPreview(txtResult)

    End Sub

    ''' <summary>
    ''' Records the full text and, when there is a selection, the selected text and a Selection
    ''' range; PrintDocument1_PrintPage reads these to choose what to print.
    ''' </summary>
    Private Sub PrintPreview(ByVal rtBox As System.Windows.Forms.RichTextBox)

        PrintDialog1.AllowSelection = (rtBox.SelectionLength > 0)

        print_text_all = rtBox.Text

        If rtBox.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection
            print_text_selected = rtBox.SelectedText
        Else
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        End If


        PrintPreviewDialog1.ShowDialog()

    End Sub
    Private Sub mnuPrintOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintOutput.Click

        Print(txtResult)

    End Sub
    Private Sub PrintToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton2.Click

        ' The toolbar print uses the older print dialog style and restores the newer one
        ' afterwards.
        PrintDialog1.UseEXDialog = False
        Print(txtResult)
        PrintDialog1.UseEXDialog = True

    End Sub
    Private Sub Print(ByVal rtBox As System.Windows.Forms.RichTextBox)

        PrintDialog1.AllowSelection = (rtBox.SelectionLength > 0)

        print_text_all = rtBox.Text

        If rtBox.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection
            print_text_selected = rtBox.SelectedText
        Else
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        End If

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            PrintDocument1.Print()

        End If

    End Sub

    ''' <summary>
    ''' Prints one page per call, starting from char_index. MeasureString with LineLimit reports how
    ''' many characters fit inside the margins, the index advances by that amount, and further pages
    ''' are requested until the text is used up.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Static so the position survives between page events; it is reset to 0 after the last
        ' page, so the next print or preview starts at the beginning.
        Static char_index As Integer    'PrintPage event occurs after each page printed. Retains value.

        Dim pfont As New Font(txtResult.Font.Name, txtResult.Font.Size)
        Dim chars_on_page, lines_on_page As Integer

        With PrintDocument1.DefaultPageSettings

            Dim tMarg, sHeight, sWidth, tempArea As Integer
            sHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            sWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            Dim lMarg As Integer = .Margins.Left
            tMarg = .Margins.Top

            ' Paper size is given in portrait, so the printable height and width are swapped for
            ' landscape.
            If PrintDocument1.DefaultPageSettings.Landscape Then
                tempArea = sHeight
                sHeight = sWidth
                sWidth = tempArea
            End If

            lines_on_page = CInt(sHeight / pfont.Height)
            Dim printArea As New RectangleF(CSng(lMarg), CSng(tMarg), CSng(sWidth), CSng(sHeight))

            Dim fmt As New StringFormat(StringFormatFlags.LineLimit)

            Dim in_text As String

            ' The print range set in Print or PrintPreview decides whether the selection or the
            ' whole text is paged.
            If PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection Then
                in_text = print_text_selected
            Else
                in_text = print_text_all
            End If

            ' Mid is 1-based, hence char_index + 1.
            e.Graphics.MeasureString(Mid(in_text, char_index + 1), pfont, _
            New SizeF(CSng(sWidth), CSng(sHeight)), fmt, _
            chars_on_page, lines_on_page)

            e.Graphics.DrawString(Mid(in_text, char_index + 1), _
            pfont, Brushes.Black, printArea, fmt)
            pfont.Dispose() : fmt.Dispose()

            char_index = char_index + chars_on_page

            If char_index < in_text.Length Then
                e.HasMorePages = True

            Else
                e.HasMorePages = False
                char_index = 0
            End If

        End With

    End Sub
    Private Sub txtResult_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtResult.MouseUp

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Copy in the context menu is enabled only when text is selected.
            CopyToolStripMenuItem.Enabled = (txtResult.SelectionLength > 0)
        End If

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click

        Dim clip As String = ""
        If txtResult.SelectionLength > 0 Then clip = txtResult.SelectedText
        Set_Clipboard(clip)

    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click

        txtResult.SelectionStart = 0
        ' The whole text is selected, also the closing lines written after the output cap is reached.
        txtResult.SelectionLength = txtResult.TextLength

    End Sub

    Private Sub ToolStripComboBox1_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.DropDown

        ToolStripComboBox1_Change_in_Process = True

    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        'no multiple instance boolean issue because tools are different organisms, not adaptations of same form

        Select Case ToolStripComboBox1.SelectedItem
            ' Choosing another tool opens its form; choosing Permutation only flags
            ' self-selection.
            Case "Boolean" : frmBoolWindow.Show() : frmBoolWindow.Focus()
            Case "Permutation" : ToolStripComboBox1_Select_Self = True
            Case "Random" : frmRandWindow.Show() : frmRandWindow.Focus()
            Case "Simulation" : frmSimWindow.Show() : frmSimWindow.Focus()
            Case "Synthesis" : frmSynWindow.Show() : frmSynWindow.Focus()
        End Select

        '-----------------------------------------------------------------------------------'
        ' DO NOT play games that close ( remove ) window to synch config file number - if '
        '    app crashes, you've got garbage in the Simple_Solver.cfg file = never fix    '
        '-----------------------------------------------------------------------------------'
        If PERM_Header = "" And ToolStripComboBox1_Select_Self = False Then : frmPermHelp.Close() : Me.Close() : End If  'Nothing on forms, close them

        ' After another tool is chosen, this form and its help close only if no run has produced a
        ' header here; both flags are then cleared so the timer resumes setting the selector text.
        ToolStripComboBox1_Select_Self = False
        ToolStripComboBox1_Change_in_Process = False

    End Sub

    ''' <summary>
    ''' Appends the line and a line break to StrBuffer and counts its length plus two. Once the
    ''' count passes 1000, the batch moves into StrBuf_All; for example, a count of 998 plus a
    ''' 5-character line reaches 1005 and triggers the flush.
    ''' </summary>
    Private Sub put_line_mgr(ByVal put_string As String)

        StrBuffer.Append(put_string & vbNewLine)
        StrBuf_char_count = StrBuf_char_count + Len(put_string) + 2

        If StrBuf_char_count > StrBuf_char_cnt_Max Then
            StrBuf_All.Append(StrBuffer.ToString)
            StrBuffer.Remove(0, StrBuffer.Length)
            StrBuf_char_count = 0

        End If

    End Sub

    Private Sub txtResult_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResult.SelectionChanged

        ' Line and column are shown 1-based.
        StatusLabel3.Text = "Ln " & FormatNumber(txtResult.GetLineFromCharIndex(txtResult.SelectionStart) + 1, 0) & _
                            "   Col " & CStr(txtResult.SelectionStart - txtResult.GetFirstCharIndexOfCurrentLine() + 1)

    End Sub

    ''' <summary>
    ''' Shows the label file path in the caption with the Rd_only suffix, falling back to the file
    ''' name alone when the measured full text would not fit within the form width less 105 pixels.
    ''' </summary>
    Private Sub Update_Form_Caption()

        Dim strw As System.Drawing.Graphics = Me.CreateGraphics
        Dim curr_font As System.Drawing.Font
        Dim fsize As New System.Drawing.SizeF

        fsize = New System.Drawing.SizeF    'Clear the size
        curr_font = New Font("Arial", 9.75!, Drawing.FontStyle.Bold)
        fsize = strw.MeasureString(" " & MapFile_Path & Rd_only(MapFile_Path), curr_font)

        If fsize.Width >= (Me.Width - 105) Then
            Me.Text = " " & Mid(MapFile_Path, InStrRev(MapFile_Path, "\") + 1) & Rd_only(MapFile_Path)
        Else
            Me.Text = " " & MapFile_Path & Rd_only(MapFile_Path)
        End If

        strw.Dispose()
        curr_font.Dispose()

    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Keeps the selector showing this tool unless the user is in the middle of choosing from
        ' it.
        If Not ToolStripComboBox1_Change_in_Process Then : ToolStripComboBox1.Text = "Permutation" : End If
        CopyToolStripButton.Enabled = (txtResult.SelectionLength > 0)

        ' Label mode and alignment depend on the label file existing, which is checked again on
        ' every tick.
        Dim MapFile_Exists As Boolean = File_Exists(MapFile_Path, False)
        cbMapNames.Enabled = MapFile_Exists
        cbAlign.Visible = MapFile_Exists

        If MapFile_Exists Then : Update_Form_Caption() : Else : Me.Text = " Permutation Generator" : End If


    End Sub


End Class
