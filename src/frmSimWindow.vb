' Hosts the simulation editor. The user edits a plain-text spec in txtEquation, and cmdDoIt_ReRun
' copies that text and the checkbox and radio choices into a SpecRecord, runs SYN_1 then SYN_2,
' and shows the buffered output in txtResult. Option changes are written straight into Str_Config
' and call Result_Redraw, which reruns or clears the output depending on Current_Sim_Result.
' Spec_Text_after_Load_or_Save is a snapshot that every load, save and new-file path refreshes,
' and Save_Changes_Query and Timer1 compare it with the editor text to detect unsaved edits. The
' print handlers share fields so that PrintPage can spread the chosen text across several pages.
Option Strict Off
Option Explicit On
Imports System.IO
Imports VB = Microsoft.VisualBasic
Friend Class frmSimWindow
	Inherits System.Windows.Forms.Form
	
	Public DUMMY As Boolean

    ''' <summary>
    ''' Stays empty until the first run writes the date and file name here; the tool switcher closes
    ''' this form only while it is still empty.
    ''' </summary>
    Dim SIM_Header As String = ""
    ''' <summary>
    ''' Editor text as of the last load, save or new spec; any difference from txtEquation.Text
    ''' counts as unsaved changes.
    ''' </summary>
    Dim Spec_Text_after_Load_or_Save As String = ""
    Dim Spec_Text_after_DoIt As String = ""

    ''' <summary>
    ''' Full path of the spec on disk, or empty for an unsaved new spec; when it is empty, Save
    ''' falls through to Save As.
    ''' </summary>
    Dim Rqmts_Spec_File_Name As String = ""

    ''' <summary>
    ''' Reinitialized for the SIM tool on every run, before its fields are filled from the form's
    ''' options.
    ''' </summary>
    Dim input_spec As SpecRecord

    ''' <summary>
    ''' These flags mirror the option controls: their CheckedChanged handlers keep them in step, and
    ''' cmdDoIt_ReRun copies them into input_spec.
    ''' </summary>
    Private HW_Mode As Boolean = True
    Private Option_Timing_Only As Boolean = False
    Private Boolean_Equation_Display As Boolean = False
    Private Boolean_FormatC As Boolean = False
    Private Logic_Circuit_Display As Boolean = False
    Private Timing_Format As Integer = 0

    ''' <summary>
    ''' Set at the end of Load so that Resize ignores the events raised while the form is still
    ''' being laid out.
    ''' </summary>
    Dim form_loaded As Boolean = False
    ''' <summary>
    ''' Layout figures captured at load and after each splitter move, and passed to ReSize_Height on
    ''' resize.
    ''' </summary>
    Dim initial_window_Height As Short = 0

    Dim initial_txtEquation_Top As Short = 0

    Dim initial_txtResult_Height As Short = 0
    Dim txtEquation_InFocus As Boolean = False
    Dim txtResult_InFocus As Boolean = False

    ''' <summary>
    ''' Drives the enabled state of the output save and print toolbar buttons in Timer1_Tick.
    ''' </summary>
    Dim txtResultText_is_not_Empty As Boolean = False

    ''' <summary>
    ''' Filled by Print and PrintPreview and read by PrintDocument1_PrintPage, which picks one of
    ''' the two by the dialog's print range.
    ''' </summary>
    Dim print_text_all As String
    Dim print_text_selected As String

    ''' <summary>
    ''' Gate for lblMoveFence_DragDrop_2, which does nothing unless this is True and clears it after
    ''' applying a move.
    ''' </summary>
    Dim Move_Split_bar As Boolean = False
    ''' <summary>
    ''' Records which box last got a right-click release, so the context menu's Copy and Select All
    ''' act on that box rather than on the focused one.
    ''' </summary>
    Dim Mouse_over_txtEquation As Boolean = False

    ''' <summary>
    ''' True while the tool list is dropped down, which stops Timer1 from resetting its text to
    ''' "Simulation".
    ''' </summary>
    Dim ToolStripComboBox1_Change_in_Process As Boolean = False
    Dim ToolStripComboBox1_Select_Self As Boolean = False
    ''' <summary>
    ''' Running font size for both text boxes; zoom changes it in 0.75-point steps, so 10 becomes
    ''' 10.75 after one increase.
    ''' </summary>
    Dim fontSizeMem As Decimal

    Private Sub mnuZoomDecrease_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZoomDecrease.Click
        ' The guard reads the box's current size, not fontSizeMem; the same new font goes to both
        ' boxes so they stay the same size.
        If txtEquation.Font.SizeInPoints >= 2 Then
            fontSizeMem = fontSizeMem - 0.75
            Dim newFont As New Font("Courier New", fontSizeMem, FontStyle.Regular)
            txtEquation.Font = newFont
            txtResult.Font = newFont
        End If
    End Sub
    Private Sub MnuZoomIncrease_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuZoomIncrease.Click
        fontSizeMem = fontSizeMem + 0.75
        Dim newFont As New Font("Courier New", fontSizeMem, FontStyle.Regular)
        txtEquation.Font = newFont
        txtResult.Font = newFont
    End Sub
    Private Sub frmSimWindow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' In command-line mode none of the form setup runs.
        If Command_Line = True Then
            Exit Sub
        End If
        ' Centres the form horizontally on the primary screen; a 1920-pixel screen and an
        ' 800-pixel form give Left = 560.
        Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        Me.Top = 0

        initial_window_Height = Me.Height
        initial_txtEquation_Top = txtEquation.Top
        txtEquation.AllowDrop = True

        ' Default example spec, which stays in place unless a saved file is reopened below.
        txtEquation.Text = ControlChars.CrLf & "-- 2-input AND Simulation" & ControlChars.CrLf & ControlChars.CrLf & "PARTs     and  output" & ControlChars.CrLf & "NETLIST   1,2    3" & ControlChars.CrLf & ControlChars.CrLf & "OPTIONS waveform_1" & ControlChars.CrLf & ControlChars.CrLf & "IN_OUT_SIGNALS" & ControlChars.CrLf & " A  0101;  'input #1" & ControlChars.CrLf & " B  0011;  'input #2" & ControlChars.CrLf & " C  0001;  'output" & ControlChars.CrLf & ControlChars.CrLf & "END_OF_SPEC"
        txtResult.Text = ""
        txtResultText_is_not_Empty = False

        ' Str_Config entries 32 to 39 hold this window's saved options as strings; Option Strict
        ' Off converts "True" and "False" into the Checked values.
        cbFormatOnly.Checked = Str_Config(32)
        ' The stored timing format is "0" to "4"; any other value leaves every wave option as
        ' designed.
        Select Case Str_Config(33)
            Case "0" : optWave0.Checked = True
            Case "1" : optWave1.Checked = True
            Case "2" : optWave2.Checked = True
            Case "3" : optWave3.Checked = True
            Case "4" : optWave4.Checked = True
        End Select
        ' Reopens the last spec only when a path was saved and Dir finds the file.
        If Not Str_Config(34) = "" And Not Dir(Str_Config(34)) = "" Then
            txtEquation.LoadFile(Str_Config(34), RichTextBoxStreamType.PlainText)
            Rqmts_Spec_File_Name = Str_Config(34)
            Call Update_Form_Caption()
        End If
        ' The flag must be raised because lblMoveFence_DragDrop_2 ignores calls without it; this
        ' call replays the saved splitter position.
        Move_Split_bar = True
        Call lblMoveFence_DragDrop_2(Str_Config(35))
        Move_Split_bar = False
        ' Taken after the possible file load, so the opened text, or the example, counts as
        ' unchanged.
        Spec_Text_after_Load_or_Save = txtEquation.Text

        cbBooleanEqn.Checked = Str_Config(36)
        cbFormatC.Checked = Str_Config(37)
        cbLogicCircuit.Checked = Str_Config(38)

        If Str_Config(39) = "True" Then
            optHW.Checked = True
        Else
            optSW.Checked = True
        End If

        Dim font1 As Font
        Dim font1Name As String
        If MSLineDrawFont Then
            font1Name = "MS LineDraw"
        Else
            font1Name = "Courier New"
        End If
        ' The result box uses MS LineDraw when MSLineDrawFont is set and Courier New otherwise,
        ' both at 10 points; fontSizeMem starts from this size.
        font1 = New Font(font1Name, 10, FontStyle.Regular)
        txtResult.Font = font1
        fontSizeMem = txtResult.Font.SizeInPoints

        ' No output exists yet, so output save and print start disabled until a run enables them.
        mnuSaveOutput.Enabled = False
        mnuPrintOutput.Enabled = False

        Current_Sim_Result = sim_result_enum.Initial

        ' When the Examples\Simulation folder exists, dialogs start there, or in the reopened
        ' file's folder if a spec was loaded; otherwise they start in App_root.
        If Not Dir(App_root + "\Examples\Simulation", FileAttribute.Directory) = "" Then
            If Rqmts_Spec_File_Name = "" Then
                CommonDialog1Open.InitialDirectory = App_root + "\Examples\Simulation"
                CommonDialog1Save.InitialDirectory = App_root + "\Examples\Simulation"
            Else
                CommonDialog1Open.InitialDirectory = Path.GetDirectoryName(Rqmts_Spec_File_Name)
                CommonDialog1Save.InitialDirectory = Path.GetDirectoryName(Rqmts_Spec_File_Name)
            End If
        Else
            CommonDialog1Open.InitialDirectory = App_root
            CommonDialog1Save.InitialDirectory = App_root
        End If
        form_loaded = True
    End Sub
    Private Sub txtEquation_DragDrop(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtEquation.DragDrop

        ' Only the first dropped path is used, and folders are ignored.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim FileName As String = CType(e.Data.GetData(DataFormats.FileDrop), String())(0)

            If Not Directory.Exists(FileName) Then
                ' Mid from position 2 drops the dot, so "spec.TXT" gives "txt" for File_is_ASCII.
                Dim ext As String = LCase(Mid(Path.GetExtension(FileName), 2))
                If File_is_ASCII(ext) Then
                    e.Effect = DragDropEffects.None

                    ' Asks about unsaved edits first; a True result abandons the drop and keeps
                    ' the current text.
                    Dim cancel As Boolean = Save_Changes_Query()
                    If Not cancel Then
                        ' A successful load resets the output and the saved snapshot just as
                        ' menu_OpenFile does, and remembers the path in Str_Config(34) for the
                        ' next start.
                        txtEquation.LoadFile(FileName, RichTextBoxStreamType.PlainText)
                        Spec_Text_after_Load_or_Save = txtEquation.Text
                        txtResult.Text = "" : txtResultText_is_not_Empty = False
                        Current_Sim_Result = sim_result_enum.Initial
                        mnuSaveOutput.Enabled = False
                        mnuPrintOutput.Enabled = False
                        Rqmts_Spec_File_Name = FileName
                        Call Update_Form_Caption()
                        Str_Config(34) = Rqmts_Spec_File_Name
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
        lblSplit.Cursor = System.Windows.Forms.Cursors.SizeNS
    End Sub

    Private Sub lblSplit_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblSplit.MouseDown
        Move_Split_bar = True
        ' Starts a drag whose data is the splitter label itself; lblMoveFence_DragOver accepts
        ' only Label data, and the drop handler applies the move.
        Me.lblSplit.DoDragDrop(Me.lblSplit, DragDropEffects.Copy)
    End Sub

    Private Sub lblMoveFence_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles lblMoveFence.DragOver
        If e.Data.GetDataPresent(GetType(Label)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lblMoveFence_DragDrop(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblMoveFence.DragDrop
        ' DragEventArgs.Y is in screen coordinates, so the form's Top and the menu height are
        ' subtracted to get the splitter's Y within the form.
        Call lblMoveFence_DragDrop_2(e.Y - Me.Top - MainMenu1.Height)
    End Sub
    ''' <summary>
    ''' Lays out both text boxes around the splitter Y. With Y 300, initial_txtEquation_Top 60 and a
    ''' form height of 700, txtEquation gets height 218, and txtResult gets top 324 and height 312.
    ''' </summary>
    Private Sub lblMoveFence_DragDrop_2(ByVal Y_Mouse As Integer)
        If Move_Split_bar Then
            Dim Y_new As Short = Y_Mouse
            lblSplit.Top = Y_new
            txtEquation.Height = Y_new - 24 - initial_txtEquation_Top + 2
            lblOutput.Top = Y_new
            txtResult.Top = Y_new + 24
            txtResult.Height = Me.Height - 42 - Y_new - 46
            ' The new result height and window height become the baseline for later resizes, and
            ' the position is saved in Str_Config(35) for the next start.
            initial_txtResult_Height = txtResult.Height
            initial_window_Height = Me.Height
            Str_Config(35) = lblSplit.Top
            Move_Split_bar = False
        End If
    End Sub

    ''' <summary>
    ''' Measures the full-path caption in bold 9.75-point Arial. When it would come within 105
    ''' pixels of the form width, only the part after the last backslash is shown, so
    ''' "C:\specs\and.txt" becomes "and.txt"; Rd_only's text is appended either way.
    ''' </summary>
    Private Sub Update_Form_Caption()
        Dim g As System.Drawing.Graphics
        g = Me.CreateGraphics
        Dim size1 As New System.Drawing.SizeF
        Dim font1 As New Font("Arial", 9.75, FontStyle.Bold)
        size1 = g.MeasureString(" " + Rqmts_Spec_File_Name + Rd_only(Rqmts_Spec_File_Name), font1)

        If size1.Width >= Me.Width - 105 Then
            Me.Text = " " + Mid(Rqmts_Spec_File_Name, InStrRev(Rqmts_Spec_File_Name, "\") + 1) + Rd_only(Rqmts_Spec_File_Name)
        Else
            Me.Text = " " + Rqmts_Spec_File_Name + Rd_only(Rqmts_Spec_File_Name)
        End If
        g.Dispose() : font1.Dispose()
    End Sub

    Private Sub frmSimWindow_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Recomputes the caption for the new width and lets ReSize_Height adjust txtResult against
        ' the stored baseline heights.
        If form_loaded Then
            Call Update_Form_Caption()
            Call ReSize_Height(Me, txtResult, initial_window_Height, initial_txtResult_Height)
            txtResult.Refresh()
        End If
    End Sub

    Private Sub frmSimWindow_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim cancel As Boolean = False
        If Command_Line = True Then
            Exit Sub
        End If
        ' A disabled run button means a run is in progress, so closing is refused and
        ' Fall_thru_and_Terminate is set instead.
        If cmdDoIt.Enabled Then
            ' When the user does not cancel the save prompt, the config is saved and the help
            ' window is closed before the form goes.
            cancel = Save_Changes_Query()
            If Not cancel Then
                SaveConfig()
                frmSimHelp.Close()
            End If
        Else
            cancel = True
            Fall_thru_and_Terminate = True
        End If
        eventArgs.Cancel = cancel
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        Me.txtEquation.Undo()
    End Sub

    Private Sub mnuRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRedo.Click
        Me.txtEquation.Redo()
    End Sub

    Private Sub mnuEdit_DropDownOpened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.DropDownOpened
        ' The focus flags come from the Enter and Leave handlers; with txtResult focused only Copy
        ' and Select All are updated, because the edit-only items are hidden then.
        If txtEquation_InFocus Then
            mnuUndo.Enabled = txtEquation.CanUndo
            mnuRedo.Enabled = txtEquation.CanRedo
            mnuCut.Enabled = txtEquation.SelectionLength > 0
            mnuCopy.Enabled = txtEquation.SelectionLength > 0
            mnuPaste.Enabled = Clipboard.GetText <> ""
            mnuSelectAll.Enabled = True
        ElseIf txtResult_InFocus Then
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

    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click, CutToolStripButton.Click
        Dim s As String = ""
        ' Cut always works on the editor, whichever box has focus.
        If txtEquation.SelectionLength > 0 Then
            s = txtEquation.SelectedText
            Set_Clipboard(s)
            txtEquation.SelectedText = ""
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click, CopyToolStripButton.Click
        Dim s As String = ""
        ' With neither box focused, or with no selection, an empty string is passed to
        ' Set_Clipboard.
        If txtEquation_InFocus Then
            If txtEquation.SelectionLength > 0 Then
                s = txtEquation.SelectedText
            End If
        ElseIf txtResult_InFocus Then
            If txtResult.SelectionLength > 0 Then
                s = txtResult.SelectedText
            End If
        End If
        Set_Clipboard(s)
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click, PasteToolStripButton.Click
        ' Replaces the editor selection with clipboard text, or inserts it at the caret.
        txtEquation.SelectedText = Clipboard.GetText
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        If txtEquation_InFocus Then
            txtEquation.SelectionStart = 0
            ' A length far beyond normal spec size selects from the start to the end.
            txtEquation.SelectionLength = 10000000
        ElseIf txtResult_InFocus Then
            txtResult.SelectionStart = 0
            txtResult.SelectionLength = 10000000
        End If
    End Sub

    ''' <summary>
    ''' Uses a fresh dialog, so browsing the examples does not move the folder remembered by
    ''' CommonDialog1Open.
    ''' </summary>
    Private Sub mnuExamples_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExamples.Click
        Dim FDlg As New OpenFileDialog
        If Not Dir(App_root + "\Examples\Simulation", FileAttribute.Directory) = "" Then
            FDlg.InitialDirectory = App_root + "\Examples\Simulation"
        Else
            FDlg.InitialDirectory = App_root
        End If
        Call menu_OpenFile(FDlg)
    End Sub

	Private Sub mnuNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNew.Click, NewToolStripButton.Click
        Dim cancel As Boolean = Save_Changes_Query()
        If Not cancel Then
            ' New-spec template; unlike the load-time example, it has a blank OPTIONS line.
            txtEquation.Text = ControlChars.CrLf & "-- comments" & ControlChars.CrLf & ControlChars.CrLf & "PARTs     and  output" & ControlChars.CrLf & "NETLIST   1,2    3" & ControlChars.CrLf & ControlChars.CrLf & "OPTIONS " & ControlChars.CrLf & ControlChars.CrLf & "IN_OUT_SIGNALS" & ControlChars.CrLf & " A  0101;  'input #1" & ControlChars.CrLf & " B  0011;  'input #2" & ControlChars.CrLf & " C  0001;  'output" & ControlChars.CrLf & ControlChars.CrLf & "END_OF_SPEC"
            Spec_Text_after_Load_or_Save = txtEquation.Text
            txtResult.Text = ""
            txtResultText_is_not_Empty = False
            Current_Sim_Result = sim_result_enum.Initial
            mnuSaveOutput.Enabled = False
            mnuPrintOutput.Enabled = False
            ' Clearing the path makes the next Save ask for a file name.
            Rqmts_Spec_File_Name = ""
            Me.Text = " Logic Simulation"
            txtEquation.Focus()
        End If
    End Sub

    Private Sub mnuOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpen.Click, OpenToolStripButton.Click
        Call menu_OpenFile(CommonDialog1Open)
    End Sub

    ''' <summary>
    ''' Shared by Open and Examples; the dialog's InitialDirectory is moved to the chosen file's
    ''' folder so it reopens there next time.
    ''' </summary>
    Private Sub menu_OpenFile(ByRef openDialog As OpenFileDialog)
        On Error GoTo Err_Handler

        openDialog.Filter = "All Files (*.*)|*.*"
        Dim button As Integer = openDialog.ShowDialog()
        ' Computed before the Cancel check; on Cancel it is simply not used.
        Dim ext As String = LCase(Mid(Path.GetExtension(openDialog.FileName), 2))
        ' Any error inside, such as a failed LoadFile, jumps to Err_Handler, which shows its
        ' description.
        If Not button = DialogResult.Cancel Then
            If File_is_ASCII(ext) Then
                Dim cancel As Boolean = Save_Changes_Query()
                If Not cancel Then
                    openDialog.InitialDirectory = Path.GetDirectoryName(openDialog.FileName)
                    txtEquation.LoadFile(openDialog.FileName, RichTextBoxStreamType.PlainText)
                    Spec_Text_after_Load_or_Save = txtEquation.Text : txtResult.Text = ""
                    txtResultText_is_not_Empty = False
                    Current_Sim_Result = sim_result_enum.Initial
                    mnuSaveOutput.Enabled = False
                    mnuPrintOutput.Enabled = False
                    Rqmts_Spec_File_Name = openDialog.FileName
                    Call Update_Form_Caption()
                    Str_Config(34) = Rqmts_Spec_File_Name
                End If
            Else
                MsgBox(stdASCII)
            End If
        End If
        Exit Sub
Err_Handler:
        MsgBox("Open Error: " + Err.Description)
    End Sub

	Private Sub mnuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Click, SaveToolStripButton.Click
        On Error GoTo Err_Handler
        ' With a known path the editor is saved in place and the snapshot refreshed; with none the
        ' Save As handler is called, so Save_Changes_Query also gets a name prompt.
        If Not Rqmts_Spec_File_Name = "" Then
            txtEquation.SaveFile(Rqmts_Spec_File_Name, RichTextBoxStreamType.PlainText)
            Spec_Text_after_Load_or_Save = txtEquation.Text
        Else
            mnuSaveInput_Click(mnuSaveInput, New System.EventArgs())
        End If

        Exit Sub

Err_Handler:
        ' The If operator calls GetAttr only when the file exists; a set read-only bit gives a
        ' specific message, and anything else shows the error description.
        Dim file_attr As FileAttribute = If(System.IO.File.Exists(Rqmts_Spec_File_Name), GetAttr(Rqmts_Spec_File_Name), FileAttribute.Normal)
        If file_attr And FileAttribute.ReadOnly Then
            MsgBox("File is Read-Only")
        Else
            MsgBox("Save Error: " + Err.Description)
        End If
	End Sub

    Private Sub mnuSaveInput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveInput.Click
        On Error GoTo Err_Handler

        ' Save As writes the editor as plain text, then adopts the new path as the spec's name,
        ' caption and Str_Config(34).
        CommonDialog1Save.Filter = "Plain Text (*.txt)|*.txt"
        Dim button As Integer = CommonDialog1Save.ShowDialog()
        If Not button = DialogResult.Cancel Then
            txtEquation.SaveFile(CommonDialog1Save.FileName, RichTextBoxStreamType.PlainText)
            Spec_Text_after_Load_or_Save = txtEquation.Text
            Rqmts_Spec_File_Name = CommonDialog1Save.FileName
            Call Update_Form_Caption()
            Str_Config(34) = Rqmts_Spec_File_Name
        End If

        Exit Sub

Err_Handler:
        Dim file_attr As FileAttribute = If(System.IO.File.Exists(CommonDialog1Save.FileName), GetAttr(CommonDialog1Save.FileName), FileAttribute.Normal)
        If file_attr And FileAttribute.ReadOnly Then
            MsgBox("File is Read-Only")
        Else
            MsgBox("Save Error: " + Err.Description)
        End If
    End Sub

    Private Sub mnuSaveOutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveOutput.Click, SaveToolStripButton2.Click
        On Error GoTo Err_Handler

        ' FilterIndex is 1-based: 1 writes plain text, and 2 writes RTF with the result box's
        ' formatting.
        CommonDialog1Save.Filter = "Plain Text (*.txt)|*.txt|Rich Text Format (*.rtf)|*.rtf"
        Dim button As Integer = CommonDialog1Save.ShowDialog()
        Dim FName As String
        If Not button = DialogResult.Cancel Then
            FName = CommonDialog1Save.FileName
            If CommonDialog1Save.FilterIndex = 1 Then
                txtResult.SaveFile(FName, RichTextBoxStreamType.PlainText)
            ElseIf CommonDialog1Save.FilterIndex = 2 Then
                txtResult.SaveFile(FName, RichTextBoxStreamType.RichText)
            End If
        End If

        Exit Sub

Err_Handler:
        Dim file_attr As FileAttribute = If(System.IO.File.Exists(CommonDialog1Save.FileName), GetAttr(CommonDialog1Save.FileName), FileAttribute.Normal)
        If file_attr And FileAttribute.ReadOnly Then
            MsgBox("File is Read-Only")
        Else
            MsgBox("Save Error: " + Err.Description)
        End If
	End Sub
    Private Sub mnuSimHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSimHelp.Click, HelpToolStripButton.Click
        ' The help form is shown only when File_Exists accepts SIM_Help_File_PathName.
        If File_Exists(SIM_Help_File_PathName, True) Then
            frmSimHelp.Show()
            frmSimHelp.Focus()
        End If
    End Sub

    Private Sub mnuWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWeb.Click
        Launch_Address("http://www.solver.example/")
    End Sub

    Private Sub mnuSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSupport.Click
        Launch_Address("mailto:support@solver.example?subject=Simple Solver Comments")
    End Sub

    Private Sub mnuOverview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOverview.Click
        If File_Exists(SS_Overview_File_PathName, True) Then
            frmSS_Overview.Show()
            frmSS_Overview.Focus()
        End If
    End Sub

    Private Sub mnuTutorial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTutorial.Click
        Call Launch_Tutorial()
    End Sub

    Private Sub mnuAboutSS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAboutSS.Click
        About_SS()
    End Sub

    Private Sub cbFormatOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFormatOnly.CheckedChanged
        ' Timing-only mode disables the Boolean equation and logic circuit options and hides the
        ' C-format option, which is shown only while Boolean equations are on.
        Option_Timing_Only = cbFormatOnly.Checked
        ' Option Strict Off turns the Boolean into "True" or "False" for storage.
        Str_Config(32) = Option_Timing_Only
        cbBooleanEqn.Enabled = Not cbFormatOnly.Checked
        cbFormatC.Visible = Not cbFormatOnly.Checked And cbBooleanEqn.Checked
        cbLogicCircuit.Enabled = Not cbFormatOnly.Checked

        Call Result_Redraw()
    End Sub

    Private Sub cbBooleanEqn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBooleanEqn.CheckedChanged
        Boolean_Equation_Display = cbBooleanEqn.Checked
        Str_Config(36) = CStr(cbBooleanEqn.Checked)
        cbFormatC.Visible = Not cbFormatOnly.Checked And cbBooleanEqn.Checked
        Call Result_Redraw()
    End Sub
    Private Sub cbFormatC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFormatC.CheckedChanged
        Boolean_FormatC = cbFormatC.Checked
        Str_Config(37) = CStr(cbFormatC.Checked)
        Call Result_Redraw()
    End Sub
    Private Sub cbLogicCircuit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLogicCircuit.CheckedChanged
        Logic_Circuit_Display = cbLogicCircuit.Checked
        Str_Config(38) = CStr(cbLogicCircuit.Checked)
        Call Result_Redraw()
    End Sub

    Private Sub optHW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHW.CheckedChanged
        ' Both radio buttons raise CheckedChanged when the choice moves, so only the newly checked
        ' one updates HW_Mode and Str_Config(39); no redraw is requested.
        If optHW.Checked Then
            HW_Mode = True
            Str_Config(39) = CStr(HW_Mode)
        End If
    End Sub
    Private Sub optSW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSW.CheckedChanged
        If optSW.Checked Then
            HW_Mode = False
            Str_Config(39) = CStr(HW_Mode)
        End If
    End Sub

    Private Sub optWave0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWave0.CheckedChanged
        If optWave0.Checked Then
            Timing_Format = 0
            optWave_0_thru_4_Click()
        End If
    End Sub
    Private Sub optWave1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWave1.CheckedChanged
        If optWave1.Checked Then
            Timing_Format = 1
            optWave_0_thru_4_Click()
        End If
    End Sub
    Private Sub optWave2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWave2.CheckedChanged
        If optWave2.Checked Then
            Timing_Format = 2
            optWave_0_thru_4_Click()
        End If
    End Sub
    Private Sub optWave3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWave3.CheckedChanged
        If optWave3.Checked Then
            Timing_Format = 3
            optWave_0_thru_4_Click()
        End If
    End Sub
    Private Sub optWave4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWave4.CheckedChanged
        If optWave4.Checked Then
            Timing_Format = 4
            optWave_0_thru_4_Click()
        End If
    End Sub
    ''' <summary>
    ''' Stores the chosen format as "0" to "4", the form Load reads it back, and the output is
    ''' redrawn.
    ''' </summary>
    Private Sub optWave_0_thru_4_Click()
        Str_Config(33) = Timing_Format
        Call Result_Redraw()
    End Sub

    ''' <summary>
    ''' Does nothing while Current_Sim_Result is zero. In timing-only mode it reruns with the
    ''' current globals through cmdDoIt_ReRun; otherwise the value 2 triggers a full cmdDoIt_Click
    ''' run, and View_IN_OUT clears the output.
    ''' </summary>
    Private Sub Result_Redraw()

        If Current_Sim_Result Then
            If Option_Timing_Only Then
                Call cmdDoIt_ReRun()
            Else
                If Current_Sim_Result = 2 Then
                    Call cmdDoIt_Click(Me, Nothing)
                ElseIf Current_Sim_Result = sim_result_enum.View_IN_OUT Then
                    txtResult.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entering the editor shows the edit-only menu items that txtResult_Enter hides.
    ''' </summary>
    Private Sub txtEquation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEquation.Enter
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

    Private Sub cmdDoIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDoIt.Click
        ' A full run resets the result state, sets Sim_Go_After_Syn_Go and calls
        ' Initialize_Globals_Rerun before the shared run body; the timing-only path in
        ' Result_Redraw skips these steps.
        Current_Sim_Result = sim_result_enum.Initial

        Sim_Go_After_Syn_Go = True
        Call Initialize_Globals_Rerun()
        Call cmdDoIt_ReRun()
    End Sub

    Private Sub cmdDoIt_ReRun()
        On Error GoTo Err_Handler
        ' The button doubles as a busy flag: a call made while it is disabled returns at once, and
        ' both exit paths below re-enable it.
        If Not cmdDoIt.Enabled Then Exit Sub

        cmdDoIt.Enabled = False
        cmdDoIt.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        ' DoEvents lets the grey button paint before the SYN calls occupy the UI thread.
        Application.DoEvents()

        ' Output save and print are enabled as soon as a run starts, even if it later fails.
        mnuSaveOutput.Enabled = True
        mnuPrintOutput.Enabled = True

        Str_Config(1) = "SIM"
        If Not Rqmts_Spec_File_Name = "" Then Str_Config(34) = Rqmts_Spec_File_Name

        ' Settings, including the current spec path, are saved before the run.
        SaveConfig()
        Spec_Text_after_DoIt = txtEquation.Text

        Dim in_str As String = txtEquation.Text
        ' Line feeds become CR LF and tabs become spaces before the text goes to input_spec.
        in_str = Replace(in_str, Chr(10), ControlChars.CrLf)
        in_str = Replace(in_str, Chr(9), Chr(32))

        SIM_Header = Format(VB.Today) & "   " & Rqmts_Spec_File_Name

        ' Both output buffers and the character count are cleared, then the header and a blank
        ' line are written first.
        sy_StrBuffer.Remove(0, sy_StrBuffer.Length)
        sy_StrBuf_char_count = 0
        sy_StrBuf_All.Remove(0, sy_StrBuf_All.Length)

        Call sy_put_line_mgr(SIM_Header)
        Call sy_put_line_mgr("")

        ' QPC1 and QPC2 bracket the SYN_1 and SYN_2 calls.
        Call QueryPerformanceCounter(QPC1)

        txtResultText_is_not_Empty = False

        input_spec.Initialize(apptool.SIM)

        input_spec.in_str = in_str
        input_spec.HW_Mode = HW_Mode
        input_spec.Input_Signals = Option_Timing_Only
        input_spec.Boolean_Equation = Boolean_Equation_Display
        input_spec.Boolean_FormatC = Boolean_FormatC
        input_spec.Netlist = False
        input_spec.Logic_Circuit = Logic_Circuit_Display
        input_spec.Timing_Format = Timing_Format
        input_spec.Waveform_CmdLine_SW = False

        ' Chooses the waveform print mode. Timing-only with format 1 to 3 uses the format and sets
        ' no option; otherwise formats 0 to 3 use the format and set Option_ON(WAVEFORM_0 + mode),
        ' so format 2 sets WAVEFORM_0 + 2. Format 4 falls through to mode 3 and sets no option.
        If input_spec.Input_Signals And _
         input_spec.Timing_Format >= 1 And input_spec.Timing_Format <= 3 Then
            input_spec.Waveform_print_mode = input_spec.Timing_Format
        ElseIf input_spec.Timing_Format >= 0 And input_spec.Timing_Format <= 3 Then
            input_spec.Waveform_print_mode = input_spec.Timing_Format
            Option_ON(WAVEFORM_0 + input_spec.Waveform_print_mode) = True
        Else
            input_spec.Waveform_print_mode = 3
        End If

        ' SYN_1 and SYN_2 run in that order on the same input_spec; txtResultText_is_not_Empty is
        ' set only after both return without error.
        Call SYN_1(input_spec)
        Call SYN_2(input_spec)
        txtResultText_is_not_Empty = True
        Call QueryPerformanceCounter(QPC2)

        ' Only a run that started from the Initial state and plotted a circuit records the value
        ' 2; with a NETLIST, Filter_netlisted_ckts_SW must also be off.
        If Current_Sim_Result = sim_result_enum.Initial And Circuit_Plotted Then
            If NETLIST_specified Then
                If Not Filter_netlisted_ckts_SW Then Current_Sim_Result = 2
            Else
                Current_Sim_Result = 2
            End If
        End If

        ' With Test_SW on and no NETLIST, Visit_circuit_Count is appended with no decimals.
        If Test_SW Then
            If Not NETLIST_specified Then
                Call sy_put_line_mgr(" " & " " & FormatNumber(Visit_circuit_Count, 0))
            End If
        End If
        Call sy_put_line_mgr("")

        ' Text still held in sy_StrBuffer is appended so the box shows all of the output.
        If sy_StrBuf_char_count > 0 Then
            sy_StrBuf_All.Append(sy_StrBuffer.ToString)
        End If

        ' The output is shown and focused, which makes Copy and Select All target the result box.
        txtResult.Text = sy_StrBuf_All.ToString
        txtResult.Focus()

        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
        Exit Sub

Err_Handler:
        ' On any error the message is shown, the partial output is flushed into txtResult the same
        ' way and the button is restored; the result-box focus and the Test_SW line are skipped.
        MsgBox("SimWindow - " + Err.Description)
        If sy_StrBuf_char_count > 0 Then
            sy_StrBuf_All.Append(sy_StrBuffer.ToString)
        End If
        txtResult.Text = sy_StrBuf_All.ToString
        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
    End Sub
    ''' <summary>
    ''' Returns True when the user picks Cancel, or Yes and the save is cancelled or fails.
    ''' Unchanged text, No and a saved Yes return False and let the caller go on. Yes saves through
    ''' mnuSave_Click, which asks for a name when the spec has none.
    ''' </summary>
    Private Function Save_Changes_Query() As Boolean
        Dim cancel As Boolean = False
        If Not Spec_Text_after_Load_or_Save = txtEquation.Text Then
            ' Brings this form forward so the prompt appears over it; callers include file drops,
            ' New, Open and closing.
            Me.Show() : Me.Focus()
            Dim answer As Short = MsgBox("Save changes to Input Specification?", MsgBoxStyle.YesNoCancel, " Simulation")
            If answer = MsgBoxResult.Yes Then
                Call mnuSave_Click(mnuSave, New System.EventArgs())
                ' mnuSave_Click refreshes the snapshot only when a save succeeds, so a cancelled
                ' Save As or a failed write leaves the texts different and returns True.
                cancel = Not Spec_Text_after_Load_or_Save = txtEquation.Text
            ElseIf answer = MsgBoxResult.No Then
            ElseIf answer = MsgBoxResult.Cancel Then
                cancel = True
            End If
        End If
        Return cancel
    End Function

    Private Sub PageSetupToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripButton.Click
        Call mnuPageSetup_Click(Me, Nothing)
    End Sub
    Private Sub mnuPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageSetup.Click
        With PageSetupDialog1
            ' Starts the dialog from the document's current defaults and copies the settings back
            ' only on OK.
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
        Call PrintPreview(txtEquation)
    End Sub
    Private Sub PrintPreviewToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripButton2.Click
        Call PrintPreview(txtResult)
    End Sub
    ''' <summary>
    ''' Prepares the same print_text fields and print range as Print, but shows the preview instead
    ''' of the print dialog.
    ''' </summary>
    Private Sub PrintPreview(ByVal rtBox As RichTextBox)
        PrintDialog1.AllowSelection = (rtBox.SelectionLength > 0)
        print_text_all = rtBox.Text

        If rtBox.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.Selection
            print_text_selected = rtBox.SelectedText
        Else
            PrintDialog1.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub mnuPrintInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintInput.Click
        Call Print(txtEquation)
    End Sub
    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        ' The toolbar buttons print with UseEXDialog set to False and restore True afterwards; the
        ' menu items keep the current setting.
        PrintDialog1.UseEXDialog = False
        Call Print(txtEquation)
        PrintDialog1.UseEXDialog = True
    End Sub
    Private Sub mnuPrintOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintOutput.Click
        Call Print(txtResult)
    End Sub
    Private Sub PrintToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton2.Click
        PrintDialog1.UseEXDialog = False
        Call Print(txtResult)
        PrintDialog1.UseEXDialog = True
    End Sub
    ''' <summary>
    ''' Selection printing is offered only when the box has a selection, and is then preselected;
    ''' PrintDocument1_PrintPage later reads PrintRange to choose between print_text_selected and
    ''' print_text_all.
    ''' </summary>
    Private Sub Print(ByVal rtBox As RichTextBox)
        PrintDialog1.AllowSelection = (rtBox.SelectionLength > 0)
        print_text_all = rtBox.Text
        If rtBox.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.Selection
            print_text_selected = rtBox.SelectedText
        Else
            PrintDialog1.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages
        End If

        Dim result As DialogResult = PrintDialog1.ShowDialog()
        If result = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Dim l As Integer
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Pages use the editor's font name and size even when the result box is printed.
        Dim aFont As New Font(txtEquation.Font.Name, txtEquation.Font.Size)
        Dim linesPerPage As Integer
        Dim charsFitted, linesFilled As Integer
        Dim sf As StringFormat

        Dim printHeight, printWidth As Integer
        Dim leftMargin, topMargin As Integer
        Dim pSet As System.Drawing.Printing.PageSettings
        pSet = PrintDocument1.DefaultPageSettings

        ' Set sizing and margin information
        With pSet
            ' The printable area is the paper size less the margins, with width and height swapped
            ' in landscape.
            printHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            printWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            leftMargin = .Margins.Left
            topMargin = .Margins.Top
        End With

        ' Check for landscape
        If PrintDocument1.DefaultPageSettings.Landscape = True Then
            Dim temp As Integer
            temp = printHeight
            printHeight = printWidth
            printWidth = temp
        End If
        linesPerPage = printHeight / aFont.Height
        Dim rectP1 As New RectangleF(leftMargin, topMargin, printWidth, printHeight)
        ' LineLimit keeps partial lines off the page, so charsFitted counts only the characters
        ' that were actually drawn.
        sf = New StringFormat(StringFormatFlags.LineLimit)
        Dim s1 As String
        If PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection Then
            s1 = print_text_selected
        Else
            s1 = print_text_all
        End If
        ' Field l is the offset already printed, and each page draws from l + 1 on. With 5000
        ' characters, 3000 fit on page 1, so l becomes 3000 and another page follows; page 2 fits
        ' the last 2000, l reaches 5000, printing stops and l returns to 0 for the next job.
        e.Graphics.MeasureString(Mid(s1, l + 1), aFont, New SizeF(printWidth, printHeight), sf, charsFitted, linesFilled)
        e.Graphics.DrawString(Mid(s1, l + 1), aFont, Brushes.Black, rectP1, sf)
        aFont.Dispose() : sf.Dispose()
        l += charsFitted
        If l < s1.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            l = 0
        End If
    End Sub

    Private Sub txtEquation_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtEquation.MouseUp
        ' A right-click release sets which box the shared context menu serves, and shows Cut and
        ' Paste only for the editor.
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            Mouse_over_txtEquation = True
            CutToolStripMenuItem.Visible = True
            CutToolStripMenuItem.Enabled = txtEquation.SelectionLength > 0
            CopyToolStripMenuItem.Enabled = txtEquation.SelectionLength > 0
            PasteToolStripMenuItem.Visible = True
            PasteToolStripMenuItem.Enabled = txtEquation_InFocus And (Clipboard.GetText <> "")

        End If
    End Sub
    Private Sub txtResult_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtResult.MouseUp
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            Mouse_over_txtEquation = False
            CutToolStripMenuItem.Visible = False
            ' For the output box, Cut and Paste are hidden and only Copy's enabled state is set.
            CopyToolStripMenuItem.Enabled = txtResult.SelectionLength > 0
            PasteToolStripMenuItem.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Cut always acts on the editor; the item is hidden whenever the menu serves the result box.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        Call mnuCut_Click(Me, Nothing)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim s As String = ""
        If Mouse_over_txtEquation Then
            If txtEquation.SelectionLength > 0 Then
                s = txtEquation.SelectedText
            End If
        Else
            If txtResult.SelectionLength > 0 Then
                s = txtResult.SelectedText
            End If
        End If
        Set_Clipboard(s)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Call mnuPaste_Click(Me, Nothing)
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        If Mouse_over_txtEquation Then
            txtEquation.SelectionStart = 0
            txtEquation.SelectionLength = 10000000
        Else
            txtResult.SelectionStart = 0
            txtResult.SelectionLength = 10000000
        End If
    End Sub

    Private Sub ToolStripComboBox1_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.DropDown
        ToolStripComboBox1_Change_in_Process = True
    End Sub
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' Picking another tool shows and focuses its window; picking "Simulation" only marks a
        ' self-selection.
        Dim s As Object = ToolStripComboBox1.SelectedItem
        Select Case s
            Case "Boolean" : frmBoolWindow.Show() : frmBoolWindow.Focus()
            Case "Permutation" : frmPermWindow.Show() : frmPermWindow.Focus()
            Case "Random" : frmRandWindow.Show() : frmRandWindow.Focus()
            Case "Simulation" : ToolStripComboBox1_Select_Self = True
            Case "Synthesis" : frmSynWindow.Show() : frmSynWindow.Focus()
        End Select
        ' This form closes after switching only when no run has happened yet, the spec is
        ' unchanged since the last load or save, and the pick was not this tool; both flags are
        ' then cleared.
        If SIM_Header = "" And Spec_Text_after_Load_or_Save = txtEquation.Text _
         And Not ToolStripComboBox1_Select_Self Then
            frmSimHelp.Close()
            Me.Close()
        End If
        ToolStripComboBox1_Select_Self = False
        ToolStripComboBox1_Change_in_Process = False
    End Sub
    Private Sub txtEquation_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEquation.SelectionChanged
        ' Line and column are 1-based: a caret at index 15 on the second line, which starts at
        ' index 10, shows "Ln 2   Col 6".
        StatusLabel1.Text = "Ln " & CStr(txtEquation.GetLineFromCharIndex(txtEquation.SelectionStart) + 1) _
 & "   Col " & CStr(txtEquation.SelectionStart - txtEquation.GetFirstCharIndexOfCurrentLine() + 1)
    End Sub
    Private Sub txtResult_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResult.SelectionChanged
        ' The output's line number goes through FormatNumber with no decimals, so large numbers
        ' get digit grouping.
        StatusLabel3.Text = "Ln " _
         & FormatNumber(txtResult.GetLineFromCharIndex(txtResult.SelectionStart) + 1, 0) _
         & "   Col " & CStr(txtResult.SelectionStart - txtResult.GetFirstCharIndexOfCurrentLine() + 1)
    End Sub

    ''' <summary>
    ''' Refreshes the tool list text and the toolbar states on each tick; Save is enabled only while
    ''' the editor differs from the snapshot, and output save and print only once a run has produced
    ''' text.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Turn to Sim after closing a tool
        If Not ToolStripComboBox1_Change_in_Process Then
            ToolStripComboBox1.Text = "Simulation"
        End If
        Dim FileNotSaved As Boolean = Not Spec_Text_after_Load_or_Save = txtEquation.Text
        SaveToolStripButton.Enabled = FileNotSaved
        mnuSave.Enabled = FileNotSaved
        SaveToolStripButton2.Enabled = txtResultText_is_not_Empty
        PrintPreviewToolStripButton2.Enabled = txtResultText_is_not_Empty
        PrintToolStripButton2.Enabled = txtResultText_is_not_Empty

        ' The Cut, Copy and Paste buttons follow focus: editor selection and clipboard text for
        ' the editor, Copy only for the result box, and all off when neither box is focused.
        If txtEquation_InFocus Then
            CutToolStripButton.Enabled = txtEquation.SelectionLength > 0
            CopyToolStripButton.Enabled = txtEquation.SelectionLength > 0
            PasteToolStripButton.Enabled = (Clipboard.GetText <> "")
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
