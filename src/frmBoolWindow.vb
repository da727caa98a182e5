' Hosts the Boolean equation window. An input box (txtEquation) and a result box (txtResult) sit
' on either side of a draggable split bar, with menus and toolbar buttons for files, clipboard,
' zoom and printing. Each option check box copies its state into a bq_ field and into a Str_Config
' slot, and Load reads those slots back. cmdDoIt_Click packs the bq_ fields into a SpecRecord,
' calls BEQ, and reloads txtResult from the output file that the run wrote.
' Spec_Text_after_Load_or_Save is a snapshot of the input text taken at every load or save;
' comparing it with the live text drives the save prompt, the Save buttons and whether switching
' tools closes the form. Timer1 polls that comparison and the focus flags so the toolbar stays in
' step.
Option Strict Off
Option Explicit On

Friend Class frmBoolWindow
	Inherits System.Windows.Forms.Form
	
	'UPGRADE_NOTE: DefInt A-Z statement was removed. Variables were explicitly declared as type Short. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="92AFD5AF-65A9-48D4-8C22-B8731EC78B26"'

	Public DUMMY As Boolean
	''' <summary>
	''' Value of Microsoft.VisualBasic.Timer when a run starts; it is subtracted at the end to
	''' report the processing time in seconds.
	''' </summary>
	Private Start_Time As Single = 0
	''' <summary>
	''' Rebuilt on every run, so it stays "" until the first run; the tool combo box tests for "" to
	''' decide whether it may close this form.
	''' </summary>
	Private BEQ_Header As String = ""
	''' <summary>
	''' Copy of txtEquation.Text taken right after each load, save or New; any difference from the
	''' live text means there are unsaved edits.
	''' </summary>
	Dim Spec_Text_after_Load_or_Save As String = ""
	''' <summary>
	''' Path of the current input file; "" means the text has never been saved, which makes Save
	''' fall through to Save As and leaves the caption as the default title.
	''' </summary>
	Dim Rqmts_Spec_File_Name As String = ""
	''' <summary>
	''' Set only at the end of Load, so Resize events raised while the form is being built are
	''' ignored before the baseline sizes exist.
	''' </summary>
	Dim form_loaded As Boolean = False
	''' <summary>
	''' Baseline form height that ReSize_Height scales from; it is reset whenever the split bar is
	''' moved.
	''' </summary>
	Private initial_window_Height As Short = 0
	''' <summary>
	''' Top of txtEquation captured at load; the split-bar layout measures the input box height from
	''' it.
	''' </summary>
	Private initial_txtEquation_Top As Short = 0
	''' <summary>
	''' txtResult height at the last split-bar move, paired with initial_window_Height as the
	''' baseline for ReSize_Height.
	''' </summary>
	Private initial_txtResult_Height As Short = 0
	''' <summary>
	''' Kept by the Enter/Leave handlers; the Edit menu, the Copy and Select All actions and Timer1
	''' use these flags to pick which box they act on.
	''' </summary>
	Private txtEquation_InFocus As Boolean = False
	Private txtResult_InFocus As Boolean = False
	''' <summary>
	''' Set only after BEQ returns; Timer1 uses it to enable saving, previewing and printing of the
	''' output.
	''' </summary>
	Private txtResultText_is_not_Empty As Boolean = False
	''' <summary>
	''' Text captured when a print or preview dialog opens; PrintPage paginates over these fixed
	''' copies, not over the live boxes.
	''' </summary>
	Private print_text_all As String
	Private print_text_selected As String
	''' <summary>
	''' Arms lblMoveFence_DragDrop_2, which moves the layout only while this is True and then clears
	''' it, so unrelated drops on the fence do nothing.
	''' </summary>
	Private Move_Split_bar As Boolean = False
	''' <summary>
	''' Records which box received the last right-click, because the context menu's Copy and Select
	''' All act on that box rather than on the focused one.
	''' </summary>
	Private Mouse_over_txtEquation As Boolean = False
	''' <summary>
	''' True while the tool combo's list is open, so Timer1 does not overwrite the combo text
	''' mid-choice.
	''' </summary>
	Private ToolStripComboBox1_Change_in_Process As Boolean = False
	''' <summary>
	''' Set when "Boolean" is picked, so picking this window's own tool never closes it.
	''' </summary>
	Private ToolStripComboBox1_Select_Self As Boolean = False
	''' <summary>
	''' Option fields mirrored from the check boxes and txtOutFormat; cmdDoIt_Click copies them into
	''' the SpecRecord and also uses them to build the header line.
	''' </summary>
	Private bq_DISPLAY_COMMENTS As Boolean = False
	Private bq_DISPLAY_EQN_or_TT As Boolean = False
	Private bq_INVERT_EQUATION As Boolean = False
	Private bq_MINIMIZE_EQUATION As Boolean = False
	Private bq_OUTPUT_FORMAT As Integer = 0
	Private bq_SORT_SYMBOLS As Boolean = False
	Private bq_SYN_SPEC As Boolean = False
	Private bq_TRUTH_TABLE_OUTPUT_ful As Boolean = False
	Private bq_TRUTH_TABLE_OUTPUT_PLA As Boolean = False
	''' <summary>
	''' Passed to BEQ; afterwards the summary line reports this value minus one as the number of
	''' equations processed.
	''' </summary>
	Private bq_Eqn_TT_count As Integer = 0
	''' <summary>
	''' Cleared before each run and passed to BEQ; FormClosing raises it when a close is attempted
	''' while a run has the Run button disabled.
	''' </summary>
	Private bq_Fall_thru_and_Terminate As Boolean = False
	''' <summary>
	''' Column value handed to every bq_put_line_mgr call and to BEQ.
	''' </summary>
	Private bq_text_io_col As Integer = 1
	''' <summary>
	''' Current zoom size shared by both boxes, seeded from txtResult's font at load; zoom steps
	''' change this value and rebuild the font from it.
	''' </summary>
	Private fontSizeMem As Decimal

    ''' <summary>
    ''' Shrinks both boxes by 0.75 pt per click, for example 9.75 to 9 to 8.25. The guard reads
    ''' txtEquation's actual size, so a size of exactly 2 can still step down to 1.25, after which
    ''' further clicks do nothing.
    ''' </summary>
    Private Sub mnuZoomDecrease_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZoomDecrease.Click

        If txtEquation.Font.SizeInPoints >= 2 Then
            fontSizeMem = fontSizeMem - 0.75
            ' One Courier New font object is built and assigned to both boxes, so they always show
            ' the same size.
            Dim newFont As New Font("Courier New", fontSizeMem, FontStyle.Regular)
            txtEquation.Font = newFont
            txtResult.Font = newFont
        End If

    End Sub

    ''' <summary>
    ''' Grows both boxes by 0.75 pt per click with no upper limit.
    ''' </summary>
    Private Sub MnuZoomIncrease_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuZoomIncrease.Click

        fontSizeMem = fontSizeMem + 0.75
        Dim newFont As New Font("Courier New", fontSizeMem, FontStyle.Regular)
        txtEquation.Font = newFont
        txtResult.Font = newFont

    End Sub

    ''' <summary>
    ''' Centres the form horizontally and pins it to the top of the screen. It records the baseline
    ''' sizes, then restores the options, the last file and the split position from Str_Config. The
    ''' snapshot, dialog folders and form_loaded are set last.
    ''' </summary>
    Private Sub frmBoolWindow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Example: on a 1920-pixel screen a 1000-pixel form gets Left = 460.
        Left = CInt((Screen.PrimaryScreen.Bounds.Width - Width) / 2)

        Top = 0
        initial_window_Height = Height
        initial_txtEquation_Top = txtEquation.Top
        txtEquation.AllowDrop = True
        ' Sample specification shown when no previous file can be reopened.
        txtEquation.Text = " F = A or B;" & ControlChars.CrLf & ControlChars.CrLf & " A B  F" & ControlChars.CrLf & " 0 x  0" & ControlChars.CrLf & " x 0  0" & ControlChars.CrLf & " 1 1  1  ;"
        txtResult.Text = ""
        txtResultText_is_not_Empty = False
        ' Setting Checked runs each box's CheckedChanged handler whenever the state changes, which
        ' copies the value into its bq_ field and writes the slot back.
        cbMinimize.Checked = CBool(Str_Config(2))
        cbInvert.Checked = CBool(Str_Config(3))
        cbTruthTablePLA.Checked = CBool(Str_Config(81))
        cbTruthTable.Checked = CBool(Str_Config(4))
        cbSortNames.Checked = CBool(Str_Config(5))
        cbInComments.Checked = CBool(Str_Config(6))
        ' Dir returns "" for a missing path, so a remembered file that was moved or deleted is
        ' skipped and the sample text stays.
        If (Str_Config(7) <> "") And (Dir(Str_Config(7)) <> "") Then
            txtEquation.LoadFile(Str_Config(7), RichTextBoxStreamType.PlainText)
            Rqmts_Spec_File_Name = Str_Config(7)
            Update_Form_Caption()
        End If
        ' Move_Split_bar must be True for the split routine to act; it clears the flag itself, and
        ' the next line clears it again in case it did not run the branch.
        Move_Split_bar = True
        lblMoveFence_DragDrop_2(CInt(Str_Config(8)))
        Move_Split_bar = False
        cbSynTable.Checked = CBool(Str_Config(9))
        txtOutFormat.Text = Str_Config(10)
        cbInputEqn.Checked = CBool(Str_Config(11))

        ' Snapshot is taken after any file load, so an untouched form does not ask to save.
        Spec_Text_after_Load_or_Save = txtEquation.Text
        ' The output menu items stay off until a run produces a result.
        mnuSaveOutput.Enabled = False
        mnuPrintOutput.Enabled = False
        fontSizeMem = CDec(txtResult.Font.SizeInPoints)

        Dim initial_dlg_dir As String
        ' The dialogs open in the examples folder when it exists and no file was reopened. If a
        ' file was reopened they open in that file's folder; with no examples folder they open in
        ' App_root.
        If Dir(App_root & "\Examples\Boolean", FileAttribute.Directory) <> "" Then
            If Rqmts_Spec_File_Name = "" Then
                initial_dlg_dir = App_root & "\Examples\Boolean"
            Else
                initial_dlg_dir = System.IO.Path.GetDirectoryName(Rqmts_Spec_File_Name)
            End If
        Else
            initial_dlg_dir = App_root
        End If
        CommonDialog1Open.InitialDirectory = initial_dlg_dir
        CommonDialog1Save.InitialDirectory = initial_dlg_dir

        ' Enabling Resize handling only now keeps ReSize_Height from running with zero baselines.
        form_loaded = True

    End Sub

    ''' <summary>
    ''' Loads the first dropped path when it is a file whose extension File_is_ASCII accepts, after
    ''' the usual save prompt. Dropped folders are ignored, other extensions show stdASCII, and
    ''' non-file data is given the Move effect.
    ''' </summary>
    Private Sub txtEquation_DragDrop(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtEquation.DragDrop

        Dim the_data_in_the_bin As Boolean
        Dim FullFilePath As String
        Dim FullFilePathArray() As String
        Dim File_type As String
        Dim Save_Changes_query_answer_is_Cancel As Boolean

        the_data_in_the_bin = e.Data.GetDataPresent(DataFormats.FileDrop)
        If the_data_in_the_bin Then
            FullFilePathArray = CType(e.Data.GetData(DataFormats.FileDrop), String())
            FullFilePath = FullFilePathArray(0)
            If Not IO.Directory.Exists(FullFilePath) Then
                ' Extension without its dot, in lower case; for example "C:\Work\Spec.TXT" gives
                ' "txt".
                File_type = LCase(Mid(IO.Path.GetExtension(FullFilePath), 2))
                If File_is_ASCII(File_type) Then
                    ' Effect is set before the save prompt's message box can appear.
                    e.Effect = DragDropEffects.None
                    Save_Changes_query_answer_is_Cancel = Save_Changes_Query()
                    If Not Save_Changes_query_answer_is_Cancel Then
                        txtEquation.LoadFile(FullFilePath, RichTextBoxStreamType.PlainText)
                        Spec_Text_after_Load_or_Save = txtEquation.Text
                        txtResult.Text = ""
                        txtResultText_is_not_Empty = False
                        mnuSaveOutput.Enabled = False
                        mnuPrintOutput.Enabled = False
                        Rqmts_Spec_File_Name = FullFilePath
                        Update_Form_Caption()
                        ' Remembered in slot 7 so the next Load reopens this file.
                        Str_Config(7) = Rqmts_Spec_File_Name
                    End If
                Else
                    e.Effect = DragDropEffects.None
                    MsgBox(stdASCII)
                End If
            End If
        Else
            e.Effect = DragDropEffects.Move
        End If

    End Sub

    Private Sub lblSplit_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblSplit.MouseMove
        ' Shows the vertical-resize cursor over the split bar as a hint that it can be dragged.
        lblSplit.Cursor = Cursors.SizeNS
    End Sub

    Private Sub lblSplit_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblSplit.MouseDown
        ' Arms the split move and starts a drag whose data is the label itself; the fence's
        ' DragOver accepts only Label data.
        Move_Split_bar = True
        lblSplit.DoDragDrop(lblSplit, DragDropEffects.Copy)
    End Sub

    Private Sub lblMoveFence_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblMoveFence.DragOver
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.Label)) Then
            e.Effect = System.Windows.Forms.DragDropEffects.Copy
        Else
            e.Effect = System.Windows.Forms.DragDropEffects.None
        End If
    End Sub

    Private Sub lblMoveFence_DragDrop(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblMoveFence.DragDrop

        ' DragEventArgs.Y is in screen coordinates, so the form's Top and the menu height are
        ' subtracted to get a position inside the form.
        lblMoveFence_DragDrop_2(e.Y - Top - MainMenu1.Height)

    End Sub

    ''' <summary>
    ''' Moves the split bar to Y and lays both boxes around it. Example: Y = 300,
    ''' initial_txtEquation_Top = 60 and form Height = 700 give an input height of 300 - 24 - 60 + 2
    ''' = 218, the output label at 300, the result top at 324 and a result height of 700 - 42 - 300
    ''' - 46 = 312.
    ''' </summary>
    Private Sub lblMoveFence_DragDrop_2(ByVal Y_Mouse As Integer)

        Dim Y_Mouse_sng As Short

        If Move_Split_bar Then
            ' Narrowing to Short raises an overflow error for values outside -32768 to 32767.
            Y_Mouse_sng = Y_Mouse
            lblSplit.Top = Y_Mouse_sng
            txtEquation.Height = Y_Mouse_sng - 24 - initial_txtEquation_Top + 2
            lblOutput.Top = Y_Mouse_sng
            txtResult.Top = Y_Mouse_sng + 24
            txtResult.Height = Height - 42 - Y_Mouse_sng - 46
            ' The new sizes become the baseline for later window resizes.
            initial_txtResult_Height = txtResult.Height
            initial_window_Height = Height
            ' Stored in slot 8, which Load passes back to this routine.
            Str_Config(8) = lblSplit.Top
            Move_Split_bar = False
        End If

    End Sub

    ''' <summary>
    ''' Puts the file path and the Rd_only suffix into the title bar, measured in 9.75 pt bold
    ''' Arial. When the measured text is at least 105 pixels narrower than the form, the full path
    ''' is shown; otherwise only the part after the last backslash. Example: "D:\a\b\spec.txt"
    ''' becomes "spec.txt", and a path with no backslash is shown whole because InStrRev returns 0.
    ''' </summary>
    Private Sub Update_Form_Caption()

        Dim Test_Graphic As System.Drawing.Graphics
        Dim sizeFControl1 As SizeF = Nothing
        Test_Graphic = CreateGraphics()

        Dim fontControl1 As New Font("Arial", 9.75, FontStyle.Bold)
        sizeFControl1 = Test_Graphic.MeasureString(" " & Rqmts_Spec_File_Name & Rd_only(Rqmts_Spec_File_Name), fontControl1)
        If sizeFControl1.Width < Width - 105 Then
            Text = " " & Rqmts_Spec_File_Name & Rd_only(Rqmts_Spec_File_Name)
        Else
            Text = " " & Mid(Rqmts_Spec_File_Name, InStrRev(Rqmts_Spec_File_Name, "\") + 1) & Rd_only(Rqmts_Spec_File_Name)
        End If
        ' The Graphics from CreateGraphics and the measuring font are created per call, so both
        ' are disposed here.
        Test_Graphic.Dispose()
        fontControl1.Dispose()
    End Sub

    Private Sub frmBoolWindow_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        ' Skipped until Load finishes, because the baselines that ReSize_Height scales from are
        ' not set yet.
        If form_loaded Then
            Update_Form_Caption()
            ReSize_Height(Me, txtResult, initial_window_Height, initial_txtResult_Height)
            txtResult.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' A disabled Run button means a run is in progress. In that case the close is refused and the
    ''' terminate flag is raised. Otherwise the user is asked about unsaved edits; Cancel keeps the
    ''' form open, and any other answer saves the config and closes the help window.
    ''' </summary>
    Private Sub frmBoolWindow_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim Save_Changes_Query_Answer_Is_Cancel As Boolean

        Save_Changes_Query_Answer_Is_Cancel = False
        If cmdDoIt.Enabled Then
            Save_Changes_Query_Answer_Is_Cancel = Save_Changes_Query()
            If Not Save_Changes_Query_Answer_Is_Cancel Then
                SaveConfig()
                'UPGRADE_ISSUE: Unload statement is not supported. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="central-issues-of-migration-to-vbnet_A9E4979A-37FA-4718-9994-97DD76ED70A7"'
                frmBoolHelp.Close()
            End If
        Else
            Save_Changes_Query_Answer_Is_Cancel = True
            bq_Fall_thru_and_Terminate = True
        End If
        ' True keeps the form open.
        eventArgs.Cancel = Save_Changes_Query_Answer_Is_Cancel

    End Sub

    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click

        txtEquation.Undo()

    End Sub

    Private Sub mnuRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRedo.Click

        txtEquation.Redo()

    End Sub

    Private Sub mnuEdit_DropDownOpened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.DropDownOpened

        ' Cut, Paste, Undo and Redo are enabled only for the input box. In the txtResult branch
        ' they keep their old state but are hidden by txtResult_Enter.
        If txtEquation_InFocus = True Then
            mnuUndo.Enabled = txtEquation.CanUndo
            mnuRedo.Enabled = txtEquation.CanRedo
            mnuCut.Enabled = txtEquation.SelectionLength > 0
            mnuCopy.Enabled = txtEquation.SelectionLength > 0
            mnuPaste.Enabled = Clipboard.GetText <> ""
            mnuSelectAll.Enabled = True
        ElseIf txtResult_InFocus = True Then
            mnuCopy.Enabled = txtResult.SelectionLength > 0
            mnuSelectAll.Enabled = True
        Else
            mnuUndo.Enabled = False
            mnuRedo.Enabled = False
            mnuCut.Enabled = False
            mnuCopy.Enabled = False
            mnuPaste.Enabled = False
            mnuSelectAll.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Cut always acts on txtEquation, whichever box has focus, and does nothing without a
    ''' selection.
    ''' </summary>
    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click, CutToolStripButton.Click

        Dim clip_txt As String

        clip_txt = ""
        If txtEquation.SelectionLength > 0 Then
            clip_txt = txtEquation.SelectedText
            Set_Clipboard(clip_txt)
            txtEquation.SelectedText = ""
        End If

    End Sub

    ''' <summary>
    ''' Copies from whichever box has focus. With no selection or no focused box, "" is passed to
    ''' Set_Clipboard.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click, CopyToolStripButton.Click

        Dim clip_txt As String

        clip_txt = ""
        If txtEquation_InFocus = True Then
            If txtEquation.SelectionLength > 0 Then
                clip_txt = txtEquation.SelectedText
            End If
        ElseIf txtResult_InFocus = True Then
            If txtResult.SelectionLength > 0 Then
                clip_txt = txtResult.SelectedText
            End If
        End If
        Set_Clipboard(clip_txt)

    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click, PasteToolStripButton.Click

        ' Pastes clipboard text over the current selection of txtEquation, or at the caret when
        ' nothing is selected.
        txtEquation.SelectedText = Clipboard.GetText

    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click

        If txtEquation_InFocus = True Then
            txtEquation.SelectionStart = 0
            ' The length is far beyond any realistic text, so the selection runs from the start to
            ' the end.
            txtEquation.SelectionLength = 10000000
        ElseIf txtResult_InFocus Then
            txtResult.SelectionStart = 0
            txtResult.SelectionLength = 10000000
        End If

    End Sub

    ''' <summary>
    ''' Uses a new dialog pointed at the examples folder, so the shared open dialog keeps its own
    ''' remembered folder.
    ''' </summary>
    Private Sub mnuExamples_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExamples.Click

        Dim CommonDialog1Open As OpenFileDialog

        Dim initial_dlg_dir As String
        CommonDialog1Open = New OpenFileDialog
        If Dir(App_root & "\Examples\Boolean", FileAttribute.Directory) <> "" Then
            initial_dlg_dir = App_root & "\Examples\Boolean"
        Else
            initial_dlg_dir = App_root
        End If
        CommonDialog1Open.InitialDirectory = initial_dlg_dir
        menu_OpenFile(CommonDialog1Open)

    End Sub

    ''' <summary>
    ''' After the save prompt, resets to the sample text with a comment line. It clears the result,
    ''' forgets the file name and restores the default title.
    ''' </summary>
    Private Sub mnuNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNew.Click, NewToolStripButton.Click

        Dim Save_Changes_query_answer_is_Cancel As Boolean

        Save_Changes_query_answer_is_Cancel = Save_Changes_Query()
        If Not Save_Changes_query_answer_is_Cancel Then

            txtEquation.Text = "' comments" & ControlChars.CrLf & ControlChars.CrLf & " F = A or B;" & ControlChars.CrLf & ControlChars.CrLf & " A B  F" & ControlChars.CrLf & " 0 x  0" & ControlChars.CrLf & " x 0  0" & ControlChars.CrLf & " 1 1  1  ;"
            ' The snapshot matches the sample, so an untouched New document does not ask to save.
            Spec_Text_after_Load_or_Save = txtEquation.Text
            txtResult.Text = ""
            txtResultText_is_not_Empty = False
            mnuSaveOutput.Enabled = False
            mnuPrintOutput.Enabled = False
            Rqmts_Spec_File_Name = ""
            Text = " Boolean Equation Processor"
            txtEquation.Focus()

        End If

    End Sub

    Private Sub mnuOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpen.Click, OpenToolStripButton.Click

        menu_OpenFile(CommonDialog1Open)

    End Sub

    ''' <summary>
    ''' Shows the dialog and loads the chosen file when File_is_ASCII accepts its extension. The
    ''' save prompt comes first, and the chosen folder becomes the dialog's starting folder next
    ''' time. Any error, including one from LoadFile, lands in OpenErrorHandler.
    ''' </summary>
    Private Sub menu_OpenFile(ByRef openDialog As OpenFileDialog)
        Dim Open_Result As Short
        Dim File_type As String
        Dim Save_Changes_query_answer_is_Cancel As Boolean

        On Error GoTo OpenErrorHandler

        openDialog.Filter = "All Files (*.*)|*.*"
        Open_Result = openDialog.ShowDialog()
        ' Extension is read before the result is checked; after a Cancel it is simply not used.
        File_type = LCase(Mid(IO.Path.GetExtension(openDialog.FileName), 2))
        ' 2 is DialogResult.Cancel.
        If Open_Result <> 2 Then
            If File_is_ASCII(File_type) Then
                Save_Changes_query_answer_is_Cancel = Save_Changes_Query()
                If Not Save_Changes_query_answer_is_Cancel Then
                    openDialog.InitialDirectory = IO.Path.GetDirectoryName(openDialog.FileName)
                    txtEquation.LoadFile(openDialog.FileName, RichTextBoxStreamType.PlainText)
                    Spec_Text_after_Load_or_Save = txtEquation.Text
                    txtResult.Text = ""
                    txtResultText_is_not_Empty = False
                    mnuSaveOutput.Enabled = False
                    mnuPrintOutput.Enabled = False
                    Rqmts_Spec_File_Name = openDialog.FileName
                    Update_Form_Caption()
                    Rd_only(Rqmts_Spec_File_Name)
                    ' Remembered in slot 7 so the next Load reopens this file.
                    Str_Config(7) = Rqmts_Spec_File_Name
                End If
            Else
                MsgBox(stdASCII)
            End If
        End If
        Exit Sub

OpenErrorHandler:
        MsgBox("Open Error: " & Err.Description)

    End Sub

    ''' <summary>
    ''' Writes the input to the current path and refreshes the snapshot. When there is no path yet
    ''' it falls through to Save As.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Click, SaveToolStripButton.Click
        Dim File_attributes As FileAttribute

        On Error GoTo Err_mnuSave_Click

        If Rqmts_Spec_File_Name <> "" Then
            txtEquation.SaveFile(Rqmts_Spec_File_Name, RichTextBoxStreamType.PlainText)
            Spec_Text_after_Load_or_Save = txtEquation.Text
        Else
            mnuSaveInput_Click(mnuSaveInput, New System.EventArgs())
        End If
        Exit Sub

Err_mnuSave_Click:
        ' When the file does not exist, File_attributes stays 0 and the generic error message is
        ' shown.
        If System.IO.File.Exists(Rqmts_Spec_File_Name) Then File_attributes = GetAttr(Rqmts_Spec_File_Name)
        If (File_attributes And vbReadOnly) = vbReadOnly Then
            MsgBox("File is Read-Only")
        Else
            MsgBox("Save Error: " & Err.Description)
        End If

    End Sub

    ''' <summary>
    ''' Save As for the input. On success the chosen path becomes the current file, updates the
    ''' caption and slot 7, and resets the snapshot.
    ''' </summary>
    Private Sub mnuSaveInput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveInput.Click
        Dim Save_Result As Short
        Dim File_attributes As FileAttribute

        On Error GoTo mnuSaveInput_Click_Error

        ' The filter is set on every call because the shared save dialog is also used for the
        ' output.
        CommonDialog1Save.Filter = "Plain Text (*.txt)|*.txt"
        Save_Result = CommonDialog1Save.ShowDialog()
        If Save_Result <> 2 Then
            txtEquation.SaveFile(CommonDialog1Save.FileName, RichTextBoxStreamType.PlainText)
            Spec_Text_after_Load_or_Save = txtEquation.Text
            Rqmts_Spec_File_Name = CommonDialog1Save.FileName
            Update_Form_Caption()
            Str_Config(7) = Rqmts_Spec_File_Name
        End If
        Exit Sub

mnuSaveInput_Click_Error:
        If System.IO.File.Exists(CommonDialog1Save.FileName) Then File_attributes = GetAttr(CommonDialog1Save.FileName)
        If (File_attributes And vbReadOnly) = vbReadOnly Then
            MsgBox("File is Read-Only")
        Else
            MsgBox("Save Error: " & Err.Description)
        End If

    End Sub

    ''' <summary>
    ''' Saves the result box through the shared save dialog. Neither the current file name nor the
    ''' snapshot changes, so the input still counts as unsaved if it was.
    ''' </summary>
    Private Sub mnuSaveOutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveOutput.Click, SaveToolStripButton2.Click
        Dim Save_Result As Short
        Dim File_attributes As FileAttribute

        On Error GoTo Err_mnuSaveOutput_Click

        CommonDialog1Save.Filter = "Plain Text (*.txt)|*.txt"
        Save_Result = CommonDialog1Save.ShowDialog()
        If Save_Result <> 2 Then
            txtResult.SaveFile(CommonDialog1Save.FileName, RichTextBoxStreamType.PlainText)
        End If
        Exit Sub

Err_mnuSaveOutput_Click:
        If System.IO.File.Exists(CommonDialog1Save.FileName) Then File_attributes = GetAttr(CommonDialog1Save.FileName)
        If (File_attributes And vbReadOnly) = vbReadOnly Then
            MsgBox("File is Read-Only")
        Else
            MsgBox("Save Error: " & Err.Description)
        End If

    End Sub

    Private Sub mnuBoolHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBoolHelp.Click, HelpToolStripButton.Click

        ' The help window opens only when its file is found.
        If File_Exists(BEQ_Help_File_PathName, True) Then
            frmBoolHelp.Show()
            frmBoolHelp.Focus()
        End If

    End Sub

    Private Sub mnuWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWeb.Click

        Launch_Address("http://www.tools-site.example/")

    End Sub

    Private Sub mnuSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSupport.Click

        Launch_Address("mailto:support@tools-site.example?subject=Simple Solver Comments")

    End Sub

    Private Sub mnuOverview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOverview.Click
        ' The overview window opens only when its file is found.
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

    Private Sub cbInComments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbInComments.CheckedChanged

        ' Each option handler mirrors its box into a bq_ field and into the Str_Config slot that
        ' Load reads back.
        bq_DISPLAY_COMMENTS = cbInComments.Checked
        Str_Config(6) = CStr(bq_DISPLAY_COMMENTS)

    End Sub

    Private Sub cbInputEqn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbInputEqn.CheckedChanged

        bq_DISPLAY_EQN_or_TT = cbInputEqn.Checked
        Str_Config(11) = CStr(bq_DISPLAY_EQN_or_TT)

    End Sub

    Private Sub cbMinimize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMinimize.CheckedChanged

        bq_MINIMIZE_EQUATION = cbMinimize.Checked
        Str_Config(2) = CStr(bq_MINIMIZE_EQUATION)

    End Sub

    Private Sub cbInvert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbInvert.CheckedChanged

        bq_INVERT_EQUATION = cbInvert.Checked
        Str_Config(3) = CStr(bq_INVERT_EQUATION)

    End Sub

    Private Sub cbTruthTablePLA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTruthTablePLA.CheckedChanged

        bq_TRUTH_TABLE_OUTPUT_PLA = cbTruthTablePLA.Checked
        ' Slot 81 is the one Load reads into cbTruthTablePLA.
        Str_Config(81) = CStr(bq_TRUTH_TABLE_OUTPUT_PLA)

    End Sub

    Private Sub cbTruthTable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTruthTable.CheckedChanged

        bq_TRUTH_TABLE_OUTPUT_ful = cbTruthTable.Checked
        Str_Config(4) = CStr(bq_TRUTH_TABLE_OUTPUT_ful)

    End Sub

    Private Sub cbSynTable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSynTable.CheckedChanged

        bq_SYN_SPEC = cbSynTable.Checked
        Str_Config(9) = CStr(bq_SYN_SPEC)

    End Sub

    Private Sub cbSortNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSortNames.CheckedChanged

        bq_SORT_SYMBOLS = cbSortNames.Checked
        Str_Config(5) = CStr(bq_SORT_SYMBOLS)

    End Sub

    ''' <summary>
    ''' Accepts 0 to 3, and an empty box means 0. Other input shows a message and keeps the previous
    ''' format. Example: "2" sets 2, "5" and "x" give the message, and "" resets to 0 with ""
    ''' stored.
    ''' </summary>
    Private Sub txtOutFormat_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOutFormat.TextChanged

        Dim Output_Format As Integer
        If IsNumeric(txtOutFormat.Text) Then
            ' CInt rounds non-integer numeric text, so "2.7" is taken as 3 but the slot stores the
            ' text "2.7".
            Output_Format = CInt(txtOutFormat.Text)
            If (Output_Format >= 0) And (Output_Format <= 3) Then
                bq_OUTPUT_FORMAT = Output_Format
                Str_Config(10) = txtOutFormat.Text
            Else
                MsgBox("Please enter a number from 0 To 3")
            End If
        ElseIf txtOutFormat.Text = "" Then
            bq_OUTPUT_FORMAT = 0
            Str_Config(10) = txtOutFormat.Text
        Else
            MsgBox("Please enter a number from 0 To 3")
        End If

    End Sub

    Private Sub txtEquation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEquation.Enter

        ' Edit-only items are shown while the input box has focus and hidden again by
        ' txtResult_Enter.
        txtEquation_InFocus = True
        mnuUndo.Visible = True
        mnuRedo.Visible = True
        mnuCut.Visible = True
        mnuPaste.Visible = True

    End Sub

    Private Sub txtEquation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEquation.Leave

        txtEquation_InFocus = False

    End Sub

    Private Sub txtResult_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResult.Enter
        txtResult_InFocus = True
        mnuUndo.Visible = False
        mnuRedo.Visible = False
        mnuCut.Visible = False
        mnuPaste.Visible = False
    End Sub

    Private Sub txtResult_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResult.Leave
        txtResult_InFocus = False
    End Sub

    ''' <summary>
    ''' Runs BEQ on the input, or on a selected part of it, and shows the report. The Run button
    ''' doubles as a busy flag: it is disabled and greyed for the whole run and turned green again
    ''' on both the success and the error path.
    ''' </summary>
    Private Sub cmdDoIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDoIt.Click

        Dim my_SpecRecord As SpecRecord
        Dim Line_offset As Integer
        Dim Selection_has_terminator As Boolean

        On Error GoTo L0
        If cmdDoIt.Enabled = False Then
            Exit Sub
        Else
            cmdDoIt.Enabled = False
            cmdDoIt.BackColor = Color.FromArgb(224, 224, 224)
        End If
        ' Lets the greyed button repaint before the long run begins.
        Application.DoEvents()

        mnuSaveOutput.Enabled = True
        mnuPrintOutput.Enabled = True

        ' Config is saved before the run so the current options and file survive a failed run.
        Str_Config(1) = "BEQ"
        If Rqmts_Spec_File_Name <> "" Then
            Str_Config(7) = Rqmts_Spec_File_Name
        End If
        SaveConfig()

        'Pass equation text to be processed
        Dim in_line As String
        in_line = txtEquation.Text
        Line_offset = 0
        ' A selection replaces the whole text only when the text has a terminator and the
        ' selection has one and is at least 4 characters long. Example: selecting " F = A;" (7
        ' characters) runs that equation alone.
        If (InStr(txtEquation.Text, ";") >= 1) Or (InStr(txtEquation.Text, ".") >= 1) Then
            If txtEquation.SelectionLength > 0 Then
                Selection_has_terminator = (InStr(txtEquation.SelectedText, ";") >= 1) Or (InStr(txtEquation.SelectedText, ".") >= 1)
                If Selection_has_terminator And (Len(txtEquation.SelectedText) >= 4) Then
                    in_line = txtEquation.SelectedText
                    ' Zero-based line of the selection start, passed to BEQ as line_number_offset
                    ' so line numbers in the report can refer to the full text.
                    Line_offset = txtEquation.GetLineFromCharIndex(txtEquation.SelectionStart)
                End If
            End If
        End If

        ' Header lists the active options, for example "MINIMIZE SORT  " when minimize and sort
        ' are on. SORT appears only with minimize, invert or a truth-table output.
        BEQ_Header = ""
        If bq_DISPLAY_COMMENTS Then BEQ_Header = BEQ_Header & "COMMENTS "
        If bq_DISPLAY_EQN_or_TT Then BEQ_Header = BEQ_Header & "INPUT-EQN/TT "
        If bq_MINIMIZE_EQUATION Then BEQ_Header = BEQ_Header & "MINIMIZE "
        If bq_INVERT_EQUATION Then BEQ_Header = BEQ_Header & "INVERT/MINIMIZE "
        If (bq_TRUTH_TABLE_OUTPUT_PLA Or bq_TRUTH_TABLE_OUTPUT_ful) Then BEQ_Header = BEQ_Header & "TRUTH-TABLE "
        If (bq_MINIMIZE_EQUATION Or bq_INVERT_EQUATION Or bq_TRUTH_TABLE_OUTPUT_PLA Or bq_TRUTH_TABLE_OUTPUT_ful) Then
            If bq_SORT_SYMBOLS Then BEQ_Header = BEQ_Header & "SORT  "
        End If

        If bq_SYN_SPEC Then
            ' Today's date in general format and the spec path go on the first line, above the
            ' option list.
            BEQ_Header = Format(Today, "") & "   " & Rqmts_Spec_File_Name & ControlChars.CrLf & BEQ_Header
        Else
            BEQ_Header = Format(Today, "") & "   " & Rqmts_Spec_File_Name & ControlChars.CrLf & BEQ_Header
        End If
        ' Placeholder text shown while BEQ runs; it is replaced once the output file is loaded.
        txtResult.Text = BEQ_Header & ControlChars.CrLf & ControlChars.CrLf & "Working... "
        txtResult.Refresh()

        in_line = Replace(in_line, vbLf, vbCrLf) 'RichTextBox only uses CrLf, vbLf will not give correct line counts
        in_line = Replace(in_line, vbTab, " ") 'eliminate the tab chars
        ' Buffer and character count are cleared before the header is written, so nothing from an
        ' earlier run leaks into this report.
        BEQ_DIS.bq_StrBuffer.Remove(0, BEQ_DIS.bq_StrBuffer.Length)
        BEQ_DIS.bq_StrBuf_char_count = 0
        bq_Output_FileNumber = FreeFile()
        ' The report goes to BEQ_Output_File_PathName, and txtResult is later loaded from that
        ' file.
        FileOpen(bq_Output_FileNumber, BEQ_Output_File_PathName, OpenMode.Output)
        bq_put_line_mgr(BEQ_Header, bq_text_io_col)
        bq_put_line_mgr("", bq_text_io_col)
        bq_Fall_thru_and_Terminate = False

        ' Clears any earlier record before Initialize, then sets the text, line offset and every
        ' option.
        my_SpecRecord = Nothing
        my_SpecRecord.Initialize(apptool.BEQ)
        my_SpecRecord.in_str = in_line
        my_SpecRecord.line_number_offset = Line_offset

        txtResultText_is_not_Empty = False
        Start_Time = Microsoft.VisualBasic.Timer

        my_SpecRecord.COMMENT_LINES = bq_DISPLAY_COMMENTS
        my_SpecRecord.EQUATION_or_TT = bq_DISPLAY_EQN_or_TT
        my_SpecRecord.TRUTH_TABLE_full = bq_TRUTH_TABLE_OUTPUT_ful
        my_SpecRecord.MINIMIZE = bq_MINIMIZE_EQUATION
        my_SpecRecord.INVERT_MINIMIZE = bq_INVERT_EQUATION
        my_SpecRecord.TRUTH_TABLE_PLA = bq_TRUTH_TABLE_OUTPUT_PLA
        my_SpecRecord.SYN_SPEC = bq_SYN_SPEC
        my_SpecRecord.SORT_NAMES = bq_SORT_SYMBOLS
        my_SpecRecord.OPERATOR_FORMAT = bq_OUTPUT_FORMAT
        BEQ(my_SpecRecord, bq_Eqn_TT_count, bq_Fall_thru_and_Terminate, bq_text_io_col)
        txtResultText_is_not_Empty = True

        bq_put_line_mgr("", bq_text_io_col)
        ' Example: a count of 3 prints " (2) Boolean equation" followed by the s_null text and "
        ' processed".
        bq_put_line_mgr(" (" & CStr(bq_Eqn_TT_count - 1) & ") Boolean equation" & s_null(bq_Eqn_TT_count - 1) & " processed", bq_text_io_col)
        bq_put_line_mgr("  Processing time = " & FormatNumber((Microsoft.VisualBasic.Timer - Start_Time), 2) & " seconds", bq_text_io_col)
        ' Buffered text not yet printed is flushed before the file is closed; otherwise the tail
        ' of the report would be missing.
        If BEQ_DIS.bq_StrBuf_char_count > 0 Then
            FileSystem.Print(bq_Output_FileNumber, BEQ_DIS.bq_StrBuffer.ToString)
        End If
        FileClose(bq_Output_FileNumber)
        txtResult.LoadFile(BEQ_Output_File_PathName, RichTextBoxStreamType.PlainText)
        txtResult.Focus()
        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = Color.FromArgb(0, 255, 0)
        Exit Sub

L0:
        ' The error path shows the message, then flushes, closes and reloads the partial report,
        ' and re-enables the Run button.
        MsgBox(Err.Description)
        If BEQ_DIS.bq_StrBuf_char_count > 0 Then
            FileSystem.Print(bq_Output_FileNumber, BEQ_DIS.bq_StrBuffer.ToString)
        End If
        FileClose(bq_Output_FileNumber)
        txtResult.LoadFile(BEQ_Output_File_PathName, RichTextBoxStreamType.PlainText)
        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = Color.FromArgb(0, 255, 0)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Prompts only when the text differs from the snapshot taken at the last load or save. Returns
    ''' True for Cancel, and for Yes when the save was cancelled or failed. No returns False, as
    ''' does Yes after a save, so callers go ahead in both cases.
    ''' </summary>
    Private Function Save_Changes_Query() As Boolean

        Dim Save_Changes_query_answer As Short

        Save_Changes_Query = False
        If Spec_Text_after_Load_or_Save <> txtEquation.Text Then
            ' Brings this window forward before the message box.
            Me.Show()
            Me.Focus()
            Save_Changes_query_answer = MsgBox("Save changes to Input Equations?", MsgBoxStyle.YesNoCancel, " Boolean")
            Select Case Save_Changes_query_answer
                ' 6, 7 and 2 are the MsgBox results for Yes, No and Cancel.
                Case 6
                    mnuSave_Click(mnuSave, New System.EventArgs())
                    ' A cancelled or failed Save As leaves the snapshot unchanged, so this stays
                    ' True and the caller stops.
                    Save_Changes_Query = Spec_Text_after_Load_or_Save <> txtEquation.Text
                Case 7 : Save_Changes_Query = False 'No case
                Case 2 : Save_Changes_Query = True
            End Select
        End If

    End Function

    Private Sub PageSetupToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripButton.Click
        mnuPageSetup_Click(Me, Nothing)
    End Sub

    Private Sub mnuPageSetup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPageSetup.Click

        ' Show the Page Setup dialog.
        With PageSetupDialog1
            ' The dialog opens on the document's current settings and writes them back only on OK.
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

    Private Sub PrintPreviewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripButton.Click

        PrintPreview(txtEquation)

    End Sub

    Private Sub PrintPreviewToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripButton2.Click

        PrintPreview(txtResult)

    End Sub

    ''' <summary>
    ''' Captures the full text and any selection for PrintPage. It sets PrintDialog1's range to
    ''' Selection when text is selected, otherwise AllPages, then shows the preview.
    ''' </summary>
    Private Sub PrintPreview(ByVal rtBox As RichTextBox)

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

    Private Sub mnuPrintInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintInput.Click

        Print(txtEquation)

    End Sub

    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        ' The toolbar print uses the older dialog style, and the extended style is restored after
        ' printing.
        PrintDialog1.UseEXDialog = False
        Print(txtEquation)
        PrintDialog1.UseEXDialog = True
    End Sub

    Private Sub mnuPrintOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintOutput.Click

        Print(txtResult)

    End Sub

    Private Sub PrintToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton2.Click
        PrintDialog1.UseEXDialog = False
        Print(txtResult)
        PrintDialog1.UseEXDialog = True
    End Sub

    ''' <summary>
    ''' Captures the text and range the same way as PrintPreview, then prints PrintDocument1 only
    ''' when the dialog returns OK.
    ''' </summary>
    Private Sub Print(ByVal rtBox As RichTextBox)

        PrintDialog1.AllowSelection = (rtBox.SelectionLength > 0)
        print_text_all = rtBox.Text
        If rtBox.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.Selection
            print_text_selected = rtBox.SelectedText
        Else
            PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
        End If
        Dim Print_is_Approved As DialogResult = PrintDialog1.ShowDialog()
        If Print_is_Approved = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub

    ' Declare a character counter variable.
    Private print_char_pos As Integer

    ''' <summary>
    ''' Prints one page per call from print_char_pos onward, in the input box's font name and size.
    ''' The printable area is the paper size minus the margins, with width and height swapped in
    ''' landscape. MeasureString with LineLimit counts how many characters fit, and the counter
    ''' advances by that amount. Example: 5000 characters with 3200 fitting on the first page leaves
    ''' the counter at 3200 and requests another page. The second page starts at character 3201 and
    ''' ends at 5000, so printing stops and the counter resets.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
               Handles PrintDocument1.PrintPage

        ' Declare variables to hold a measure of the page height and width
        Dim Page_Printed_Height As Integer
        Dim Page_Printed_Width As Integer

        ' Declare variables to hold the number of lines and characters printed
        Dim Lines_Printed As Integer
        Dim Chars_Printed As Integer
        Dim Lines_Filled As Integer

        ' Declare a RectangleF structure.
        Dim rectF As RectangleF

        ' Declare a string to hold the selected
        ' text to be printed.
        Dim Lines_to_Print As String

        ' Declare string format, font, page and page margin variables.
        Dim strFormat As StringFormat
        Dim pageSet As Printing.PageSettings
        Dim x_margin As Integer, y_margin As Integer

        'Returning a reference to the PageSettings
        'object here, handles hard and soft margins.
        Dim PDF_Font As New Font(txtEquation.Font.Name, txtEquation.Font.Size)

        'Handles Zoom levels
        pageSet = PrintDocument1.DefaultPageSettings
        'Calculate the printable (object width)
        Page_Printed_Height = pageSet.PaperSize.Height - pageSet.Margins.Top - pageSet.Margins.Bottom
        Page_Printed_Width = pageSet.PaperSize.Width - pageSet.Margins.Left - pageSet.Margins.Right
        x_margin = pageSet.Margins.Left        ' left margin
        y_margin = pageSet.Margins.Top        ' top margin
        pageSet = Nothing

        If PrintDocument1.DefaultPageSettings.Landscape Then
            Dim temp_area As Integer
            temp_area = Page_Printed_Height
            Page_Printed_Height = Page_Printed_Width
            Page_Printed_Width = temp_area
        End If
        Lines_Printed = Page_Printed_Height / PDF_Font.Height
        'Handles Landscape orientation

        ' Coordinates the upper left corner of the printing area
        ' equal to the margins.
        rectF = New RectangleF(x_margin, y_margin, Page_Printed_Width, Page_Printed_Height)

        ' Make a StringFormat object that is a LineLimit format.
        strFormat = _
            New StringFormat(StringFormatFlags.LineLimit)

        ' The range set by Print or PrintPreview decides whether the selection or the whole text
        ' is printed.
        If PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.Selection Then
            ' Print text selected
            Lines_to_Print = print_text_selected
        Else
            Lines_to_Print = print_text_all
        End If

        ' Determine the number of lines and characters that can fit in the
        ' area of the page to be printed PDF_Font.MeasureString
        e.Graphics.MeasureString(Mid(Lines_to_Print, print_char_pos + 1), PDF_Font, New SizeF(Page_Printed_Width, Page_Printed_Height), strFormat, Chars_Printed, Lines_Filled)

        ' Draw the text to the paper surface.
        e.Graphics.DrawString(Mid(Lines_to_Print, print_char_pos + 1), PDF_Font, Brushes.Black, rectF, strFormat)
        ' The font and StringFormat are created on every page call, so both are disposed here.
        PDF_Font.Dispose() : strFormat.Dispose()

        ' Increment the character counter by the number of 
        ' characters printed.
        print_char_pos = print_char_pos + Chars_Printed

        ' Determine whether there are more characters to print.
        ' If there are, set HasMorePages to true so a new page is created.
        If print_char_pos < Lines_to_Print.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' Reset the characters counter.
            print_char_pos = 0
        End If

    End Sub

    Private Sub txtEquation_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtEquation.MouseUp

        ' Right-click on the input box prepares the shared context menu: Cut and Paste are shown,
        ' and each item is enabled by the selection and the clipboard.
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            Mouse_over_txtEquation = True
            CutToolStripMenuItem.Visible = True
            CutToolStripMenuItem.Enabled = (txtEquation.SelectionLength > 0)
            CopyToolStripMenuItem.Enabled = (txtEquation.SelectionLength > 0)
            PasteToolStripMenuItem.Visible = True
            PasteToolStripMenuItem.Enabled = txtEquation_InFocus And (Clipboard.GetText() <> "")
        End If

    End Sub

    Private Sub txtResult_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtResult.MouseUp

        ' Right-click on the result box hides Cut and Paste, leaving only Copy and Select All for
        ' this box.
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            Mouse_over_txtEquation = False
            CutToolStripMenuItem.Visible = False
            CopyToolStripMenuItem.Enabled = (txtResult.SelectionLength > 0)
            PasteToolStripMenuItem.Visible = False
        End If

    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        mnuCut_Click(Me, Nothing)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click

        Dim clip_txt As String

        clip_txt = ""
        ' Copies from the box that was right-clicked last, whichever has focus.
        If Mouse_over_txtEquation Then
            If txtEquation.SelectionLength > 0 Then
                clip_txt = txtEquation.SelectedText
            End If
        Else
            If txtResult.SelectionLength > 0 Then
                clip_txt = txtResult.SelectedText
            End If
        End If
        Set_Clipboard(clip_txt)

    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        mnuPaste_Click(Me, Nothing)
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click

        ' Acts on the box that was right-clicked last.
        If Mouse_over_txtEquation = True Then
            txtEquation.SelectionStart = 0
            txtEquation.SelectionLength = 10000000
        Else
            txtResult.SelectionStart = 0
            txtResult.SelectionLength = 10000000
        End If

    End Sub

    Private Sub ToolStripComboBox1_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.DropDown
        ' Flag is cleared at the end of SelectedIndexChanged.
        ToolStripComboBox1_Change_in_Process = True
    End Sub

    ''' <summary>
    ''' Shows and focuses the chosen tool's window. This form closes as well, along with its help
    ''' window, but only when no run has happened, the input is unchanged and a different tool was
    ''' picked.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        Select Case ToolStripComboBox1.SelectedItem
            Case "Boolean"
                ToolStripComboBox1_Select_Self = True
            Case "Permutation" : frmPermWindow.Show() : frmPermWindow.Focus()
            Case "Random" : frmRandWindow.Show() : frmRandWindow.Focus()
            Case "Simulation" : frmSimWindow.Show() : frmSimWindow.Focus()
            Case "Synthesis" : frmSynWindow.Show() : frmSynWindow.Focus()
        End Select
        If (BEQ_Header = "") And (Spec_Text_after_Load_or_Save = txtEquation.Text) And (Not ToolStripComboBox1_Select_Self) Then
            frmBoolHelp.Close()
            Close()
        End If
        ToolStripComboBox1_Select_Self = False
        ToolStripComboBox1_Change_in_Process = False

    End Sub

    Private Sub txtEquation_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEquation.SelectionChanged

        ' One-based line and column of the caret. Example: caret at index 25 on the third line,
        ' whose first character is index 20, shows "Ln 3   Col 6".
        StatusLabel1.Text = "Ln " & FormatNumber((txtEquation.GetLineFromCharIndex(txtEquation.SelectionStart) + 1), 0) & "   Col " & CStr(txtEquation.SelectionStart - txtEquation.GetFirstCharIndexOfCurrentLine() + 1)

    End Sub

    Private Sub txtResult_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResult.SelectionChanged

        StatusLabel3.Text = "Ln " & FormatNumber((txtResult.GetLineFromCharIndex(txtResult.SelectionStart) + 1), 0) & "   Col " & CStr(txtResult.SelectionStart - txtResult.GetFirstCharIndexOfCurrentLine() + 1)

    End Sub

    ''' <summary>
    ''' Polls form state to enable toolbar and menu items. It also resets the combo text to
    ''' "Boolean" unless its list is open, enables the PLA truth-table box only with minimize or
    ''' invert, and enables Save only when the text differs from the snapshot.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim save_is_pending As Boolean
        If Not ToolStripComboBox1_Change_in_Process Then ToolStripComboBox1.Text = "Boolean"
        cbTruthTablePLA.Enabled = bq_MINIMIZE_EQUATION Or bq_INVERT_EQUATION
        save_is_pending = Spec_Text_after_Load_or_Save <> txtEquation.Text
        SaveToolStripButton.Enabled = save_is_pending
        mnuSave.Enabled = save_is_pending

        SaveToolStripButton2.Enabled = txtResultText_is_not_Empty
        PrintPreviewToolStripButton2.Enabled = txtResultText_is_not_Empty
        PrintToolStripButton2.Enabled = txtResultText_is_not_Empty

        ' Cut and Paste act only on txtEquation, so they are enabled only while it has focus; Copy
        ' follows the selection of whichever box has focus.
        If txtEquation_InFocus Then
            CutToolStripButton.Enabled = txtEquation.SelectionLength > 0
            CopyToolStripButton.Enabled = txtEquation.SelectionLength > 0
            PasteToolStripButton.Enabled = Clipboard.GetText <> ""
        ElseIf txtResult_InFocus Then
            CutToolStripButton.Enabled = False
            CopyToolStripButton.Enabled = txtResult.SelectionLength > 0
            PasteToolStripButton.Enabled = False
        Else
            CutToolStripButton.Enabled = False
            CopyToolStripButton.Enabled = False
            PasteToolStripButton.Enabled = False
        End If

    End Sub

End Class
