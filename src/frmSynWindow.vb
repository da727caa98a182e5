Option Strict Off
Option Explicit On
''' <summary>
''' Edits a logic-synthesis specification, runs synthesis on it and shows the report, with file,
''' clipboard, print and layout handling around that. The spec text goes from txtEquation into
''' input_spec, together with the option fields that mirror the check boxes and radio buttons.
''' cmdDoIt_ReRun then calls SYN_1 and SYN_2, which write into the shared sy_StrBuffer and
''' sy_StrBuf_All buffers, and their text ends up in txtResult. Options, the last spec path and the
''' split position are kept in Str_Config slots 42 to 48 and written by SaveConfig. Comparing the
''' editor text with Spec_Text_after_Load_or_Save decides unsaved state for Timer1,
''' Save_Changes_Query and the tool switcher. Current_Syn_Result and Spec_Text_after_DoIt decide
''' whether an option change simulates the queued solutions again or searches from scratch.
''' </summary>
Friend Class frmSynWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read by Check_if_ESC_key: Esc stops a run only while this window is active.
    ''' </summary>
    Public Form_is_in_Focus As Boolean

    ''' <summary>
    ''' Set only by cmdDoIt_ReRun, to the date and the spec path, so it stays empty until the first
    ''' run; the tool switcher relies on that.
    ''' </summary>
    Dim SYN_Header As String = ""
    ''' <summary>
    ''' Editor text at the last load, save or New; any difference from txtEquation.Text counts as
    ''' unsaved changes.
    ''' </summary>
    Dim Spec_Text_after_Load_or_Save As String = ""
    ''' <summary>
    ''' Editor text at the last run, compared by Result_Redraw to tell whether the queued solutions
    ''' still belong to the spec on screen.
    ''' </summary>
    Dim Spec_Text_after_DoIt As String = ""
    ''' <summary>
    ''' Empty means the spec has no file yet, which sends Save on to Save As.
    ''' </summary>
    Dim Rqmts_Spec_File_Name As String = ""
    ''' <summary>
    ''' Reinitialised and refilled on every run.
    ''' </summary>
    Dim input_spec As SpecRecord

    ''' <summary>
    ''' Mirrors of the option controls, copied into input_spec at each run.
    ''' </summary>
    Private Option_Timing_Only As Boolean = False
    Private Boolean_Equation_Display As Boolean = False
    Private Boolean_FormatC As Boolean = False
    Private Logic_Circuit_Display As Boolean = False
    Private Timing_Format As Integer = 0

    ''' <summary>
    ''' Keeps Resize from acting before Load has recorded the baseline heights.
    ''' </summary>
    Dim form_loaded As Boolean = False
    ''' <summary>
    ''' Baselines for ReSize_Height; the split bar resets them to its new layout.
    ''' </summary>
    Dim initial_window_Height As Short = 0
    Dim initial_txtEquation_Top As Short = 0
    Dim initial_txtResult_Height As Short = 0
    ''' <summary>
    ''' Set by the Enter and Leave handlers; the edit menu, Copy, Select All and Timer1 use them to
    ''' pick the target box.
    ''' </summary>
    Dim txtEquation_InFocus As Boolean = False
    Dim txtResult_InFocus As Boolean = False
    ''' <summary>
    ''' Enables the output save and print toolbar buttons in Timer1.
    ''' </summary>
    Dim txtResultText_is_not_Empty As Boolean = False

    ''' <summary>
    ''' Filled by Print_Range and read by PrintPage.
    ''' </summary>
    Dim print_text_all As String
    Dim print_text_selected As String

    ''' <summary>
    ''' Gate for lblMoveFence_DragDrop_2, raised by a mouse-down on the split label or by Load and
    ''' lowered after one move.
    ''' </summary>
    Dim Move_Split_bar As Boolean = False
    ''' <summary>
    ''' Records which box the context menu was last opened on.
    ''' </summary>
    Dim Mouse_over_txtEquation As Boolean = False

    ''' <summary>
    ''' True while the tool combo's drop-down is open, so Timer1 does not overwrite its text
    ''' mid-choice.
    ''' </summary>
    Dim ToolStripComboBox1_Change_in_Process As Boolean = False
    ''' <summary>
    ''' Set when "Synthesis" is picked, so choosing this tool does not close the window.
    ''' </summary>
    Dim ToolStripComboBox1_Select_Self As Boolean = False
    ''' <summary>
    ''' Current zoom size in points, shared by both text boxes.
    ''' </summary>
    Dim fontSizeMem As Decimal

    Private Sub frmSynWindow_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        Form_is_in_Focus = True
    End Sub
    ''' <summary>
    ''' Clearing the flag here means Esc pressed in another window does not stop a run in this one.
    ''' </summary>
    Private Sub frmSynWindow_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Deactivate
        Form_is_in_Focus = False
    End Sub

    ''' <summary>
    ''' The sender picks the direction. Because the check reads the size before the step, a 2-point
    ''' font still drops to 1.25, and only the next decrease is refused.
    ''' </summary>
    Private Sub mnuZoom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZoomDecrease.Click, MnuZoomIncrease.Click
        ' 0.75-point steps on both boxes; decreasing stops below 2 points.
        If sender Is MnuZoomIncrease Then
            fontSizeMem = fontSizeMem + 0.75
        ElseIf txtEquation.Font.SizeInPoints >= 2 Then
            fontSizeMem = fontSizeMem - 0.75
        Else
            Exit Sub
        End If
        ' Both boxes switch to Courier New here, even when the output box started in MS LineDraw.
        txtEquation.Font = New Font("Courier New", fontSizeMem, FontStyle.Regular)
        txtResult.Font = txtEquation.Font
    End Sub
    ''' <summary>
    ''' Restores the previous session's layout, options and spec from Str_Config, then marks the
    ''' form loaded.
    ''' </summary>
    Private Sub frmSynWindow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Command-line runs skip all window setup, including form_loaded, so Resize keeps doing
        ' nothing.
        If Command_Line = True Then
            Exit Sub
        End If
        ' Centres the window horizontally on the primary screen and puts it at the top edge.
        Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        Me.Top = 0

        ' Baselines are taken before the split bar moves anything.
        initial_window_Height = Me.Height
        initial_txtEquation_Top = txtEquation.Top
        txtEquation.AllowDrop = True

        ' Built-in example, replaced just below when the last spec file still exists.
        txtEquation.Text = vbCrLf & "-- 2-input AND Synthesis" & vbCrLf & vbCrLf & "PARTS     and  inv=0" & vbCrLf & vbCrLf & "IN_OUT_SIGNALS" & vbCrLf & " A  0101;  'input #1" & vbCrLf & " B  0011;  'input #2" & vbCrLf & " C  0001;  'output" & vbCrLf & vbCrLf & "END_OF_SPEC"
        txtResult.Text = ""
        txtResultText_is_not_Empty = False
        ' Cleared before the controls are restored, so their CheckedChanged handlers redraw nothing.
        Current_Syn_Result = syn_result_enum.Initial

        ' Str_Config slots 42 to 48 hold this form's options in the layout of the Simulation
        ' block 32 to 38: input signals, timing format, last spec file, split position, Boolean
        ' equation, C format and logic circuit.
        cbFormatOnly.Checked = Str_Config(42)
        ' Any other stored value leaves the radio buttons as the designer set them.
        Select Case Str_Config(43)
            Case "0" : optWave0.Checked = True
            Case "1" : optWave1.Checked = True
            Case "2" : optWave2.Checked = True
            Case "3" : optWave3.Checked = True
            Case "4" : optWave4.Checked = True
        End Select
        If Not Str_Config(44) = "" And Not Dir(Str_Config(44)) = "" Then
            txtEquation.LoadFile(Str_Config(44), RichTextBoxStreamType.PlainText)
            Rqmts_Spec_File_Name = Str_Config(44)
            Call Update_Form_Caption()
        End If
        ' The gate is raised so that DragDrop_2 accepts the stored position; Option Strict Off
        ' converts the string to Integer.
        Move_Split_bar = True
        Call lblMoveFence_DragDrop_2(Str_Config(45))
        Move_Split_bar = False
        ' Snapshot taken after the file load, so a restored spec does not count as changed.
        Spec_Text_after_Load_or_Save = txtEquation.Text

        ' Str_Config holds text, so "True" or "False" is converted implicitly to Boolean.
        cbBooleanEqn.Checked = Str_Config(46)
        cbFormatC.Checked = Str_Config(47)
        cbLogicCircuit.Checked = Str_Config(48)

        txtResult.Font = New Font(If(MSLineDrawFont, "MS LineDraw", "Courier New"), 10, FontStyle.Regular)
        ' Zoom starts from the output box's size, 10 points.
        fontSizeMem = txtResult.Font.SizeInPoints

        ' No output exists yet to save or print.
        mnuSaveOutput.Enabled = False
        mnuPrintOutput.Enabled = False

        ' The dialogs open in the examples folder when it exists and no spec was restored,
        ' otherwise in the restored spec's folder; without the examples folder they open in
        ' App_root.
        If Not Dir(App_root + "\Examples\Synthesis", FileAttribute.Directory) = "" Then
            If Rqmts_Spec_File_Name = "" Then
                CommonDialog1Open.InitialDirectory = App_root + "\Examples\Synthesis"
                CommonDialog1Save.InitialDirectory = App_root + "\Examples\Synthesis"
            Else
                CommonDialog1Open.InitialDirectory = IO.Path.GetDirectoryName(Rqmts_Spec_File_Name)
                CommonDialog1Save.InitialDirectory = IO.Path.GetDirectoryName(Rqmts_Spec_File_Name)
            End If
        Else
            CommonDialog1Open.InitialDirectory = App_root
            CommonDialog1Save.InitialDirectory = App_root
        End If
        ' Set last, so Resize events raised during Load are ignored.
        form_loaded = True
    End Sub
    ''' <summary>
    ''' Only the first dropped path is used. Folders are ignored, and the file must pass the
    ''' extension check and the save prompt before it replaces the spec.
    ''' </summary>
    Private Sub txtEquation_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles txtEquation.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim FileName As String = CType(e.Data.GetData(DataFormats.FileDrop), String())(0)
            If Not IO.Directory.Exists(FileName) Then
                e.Effect = DragDropEffects.None
                ' The extension is passed lower-case and without its dot, so "Spec.TXT" is checked
                ' as "txt".
                If File_is_ASCII(LCase(Mid(IO.Path.GetExtension(FileName), 2))) Then
                    ' Save_Changes_Query returns True when the user backs out, so the file loads
                    ' only on False.
                    If Not Save_Changes_Query() Then
                        txtEquation.LoadFile(FileName, RichTextBoxStreamType.PlainText)
                        Spec_Text_after_Load_or_Save = txtEquation.Text
                        txtResult.Text = "" : txtResultText_is_not_Empty = False
                        Current_Syn_Result = syn_result_enum.Initial
                        mnuSaveOutput.Enabled = False
                        mnuPrintOutput.Enabled = False
                        Rqmts_Spec_File_Name = FileName
                        Call Update_Form_Caption()
                        ' Remembered so that the next start reloads this file.
                        Str_Config(44) = Rqmts_Spec_File_Name
                    End If
                Else
                    MsgBox(stdASCII)
                End If
            End If
        Else
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub lblSplit_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblSplit.MouseMove
        lblSplit.Cursor = Cursors.SizeNS
    End Sub

    ''' <summary>
    ''' Drags the label itself; lblMoveFence's DragOver accepts only Label data, so nothing else can
    ''' move the split.
    ''' </summary>
    Private Sub lblSplit_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblSplit.MouseDown
        Move_Split_bar = True
        Me.lblSplit.DoDragDrop(Me.lblSplit, DragDropEffects.Copy)
    End Sub

    Private Sub lblMoveFence_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles lblMoveFence.DragOver
        If e.Data.GetDataPresent(GetType(Label)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lblMoveFence_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles lblMoveFence.DragDrop
        ' DragEventArgs.Y is in screen coordinates, so the form top and the menu height are
        ' subtracted; a drop at screen Y 500 on a form at 100 with a 24-pixel menu gives 376.
        Call lblMoveFence_DragDrop_2(e.Y - Me.Top - MainMenu1.Height)
    End Sub
    ''' <summary>
    ''' Lays out both boxes around the split. For Y 300, an editor top of 50 and a window 700 high:
    ''' editor height 300-24-50+2=228, output top 324, output height 700-42-300-46=312. The
    ''' baselines are then reset so later resizes scale from this layout.
    ''' </summary>
    Private Sub lblMoveFence_DragDrop_2(ByVal Y_Mouse As Integer)
        If Move_Split_bar Then
            Dim Y_new As Short = Y_Mouse
            lblSplit.Top = Y_new
            txtEquation.Height = Y_new - 24 - initial_txtEquation_Top + 2
            lblOutput.Top = Y_new
            txtResult.Top = Y_new + 24
            txtResult.Height = Me.Height - 42 - Y_new - 46
            initial_txtResult_Height = txtResult.Height
            initial_window_Height = Me.Height
            ' Stored so Load can put the split back at this position.
            Str_Config(45) = lblSplit.Top
            Move_Split_bar = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the full path when it fits. If the text, measured in bold Arial 9.75, reaches the form
    ''' width less 105 pixels, only the part after the last backslash is shown. Either way the
    ''' Rd_only suffix is appended.
    ''' </summary>
    Private Sub Update_Form_Caption()
        Dim g As Graphics = Me.CreateGraphics
        Dim font1 As New Font("Arial", 9.75, FontStyle.Bold)
        Dim size1 As SizeF = g.MeasureString(" " + Rqmts_Spec_File_Name + Rd_only(Rqmts_Spec_File_Name), font1)
        If size1.Width >= Me.Width - 105 Then
            Me.Text = " " + Mid(Rqmts_Spec_File_Name, InStrRev(Rqmts_Spec_File_Name, "\") + 1) + Rd_only(Rqmts_Spec_File_Name)
        Else
            Me.Text = " " + Rqmts_Spec_File_Name + Rd_only(Rqmts_Spec_File_Name)
        End If
        g.Dispose() : font1.Dispose()
    End Sub

    Private Sub frmSynWindow_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If form_loaded Then
            Call Update_Form_Caption()
            ' The output box absorbs the change in window height relative to the recorded
            ' baselines.
            Call ReSize_Height(Me, txtResult, initial_window_Height, initial_txtResult_Height)
            txtResult.Refresh()
        End If
    End Sub

    Private Sub frmSynWindow_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim cancel As Boolean = False
        ' In command-line mode the window closes with no prompt and no config save.
        If Command_Line = True Then
            Exit Sub
        End If
        ' A disabled Go button means a run is in progress: the close is refused and the run told
        ' to stop.
        If cmdDoIt.Enabled Then
            ' A True result means the user backed out of the save prompt, so the close is
            ' cancelled.
            cancel = Save_Changes_Query()
            If Not cancel Then
                ' The config is saved and help closed only when the close goes ahead.
                SaveConfig()
                frmSynHelp.Close()
            End If
        Else
            cancel = True
            Fall_thru_and_Terminate = True
        End If
        e.Cancel = cancel
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUndo.Click
        Me.txtEquation.Undo()
    End Sub

    Private Sub mnuRedo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRedo.Click
        Me.txtEquation.Redo()
    End Sub

    ''' <summary>
    ''' Enabled states are worked out when the menu opens, since they depend on focus and selection
    ''' at that moment. The output box hides Undo, Redo, Cut and Paste on Enter, so only Copy and
    ''' Select All are set for it.
    ''' </summary>
    Private Sub mnuEdit_DropDownOpened(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEdit.DropDownOpened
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

    ''' <summary>
    ''' Cut always works on the spec box, whichever box has focus.
    ''' </summary>
    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCut.Click, CutToolStripButton.Click, CutToolStripMenuItem.Click
        If txtEquation.SelectionLength > 0 Then
            Set_Clipboard(txtEquation.SelectedText)
            txtEquation.SelectedText = ""
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click, CopyToolStripButton.Click
        Dim s As String = ""
        ' s stays empty when neither box has focus.
        If txtEquation_InFocus Then
            s = txtEquation.SelectedText
        ElseIf txtResult_InFocus Then
            s = txtResult.SelectedText
        End If
        Set_Clipboard(s)
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPaste.Click, PasteToolStripButton.Click, PasteToolStripMenuItem.Click
        ' The clipboard text replaces the spec box's current selection.
        txtEquation.SelectedText = Clipboard.GetText
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAll.Click
        If txtEquation_InFocus Then
            txtEquation.SelectAll()
        ElseIf txtResult_InFocus Then
            txtResult.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' A fresh dialog is used, so the folder that menu_OpenFile sets on it does not change where
    ''' the main Open dialog starts.
    ''' </summary>
    Private Sub mnuExamples_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExamples.Click
        Dim FDlg As New OpenFileDialog
        If Not Dir(App_root + "\Examples\Synthesis", FileAttribute.Directory) = "" Then
            FDlg.InitialDirectory = App_root + "\Examples\Synthesis"
        Else
            FDlg.InitialDirectory = App_root
        End If
        Call menu_OpenFile(FDlg)
    End Sub

    Private Sub mnuNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNew.Click, NewToolStripButton.Click
        If Not Save_Changes_Query() Then
            ' Synthesis finds the circuit itself, so the template has no NETLIST.
            txtEquation.Text = vbCrLf & "-- comments" & vbCrLf & vbCrLf & "PARTS     and  inv=0" & vbCrLf & vbCrLf & "OPTIONS " & vbCrLf & vbCrLf & "IN_OUT_SIGNALS" & vbCrLf & " A  0101;  'input #1" & vbCrLf & " B  0011;  'input #2" & vbCrLf & " C  0001;  'output" & vbCrLf & vbCrLf & "END_OF_SPEC"
            Spec_Text_after_Load_or_Save = txtEquation.Text
            txtResult.Text = ""
            txtResultText_is_not_Empty = False
            Current_Syn_Result = syn_result_enum.Initial
            mnuSaveOutput.Enabled = False
            mnuPrintOutput.Enabled = False
            Rqmts_Spec_File_Name = ""
            Me.Text = " Logic Synthesis"
            txtEquation.Focus()
        End If
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpen.Click, OpenToolStripButton.Click
        Call menu_OpenFile(CommonDialog1Open)
    End Sub

    ''' <summary>
    ''' Shows the dialog, checks the extension with File_is_ASCII, asks about unsaved changes, then
    ''' loads the file as plain text and resets the result state. Any runtime error ends in the
    ''' "Open Error" message.
    ''' </summary>
    Private Sub menu_OpenFile(ByRef openDialog As OpenFileDialog)
        On Error GoTo Err_Handler

        openDialog.Filter = "All Files (*.*)|*.*"
        If Not openDialog.ShowDialog() = DialogResult.Cancel Then
            If File_is_ASCII(LCase(Mid(IO.Path.GetExtension(openDialog.FileName), 2))) Then
                If Not Save_Changes_Query() Then
                    ' The next open through this dialog starts in this file's folder.
                    openDialog.InitialDirectory = IO.Path.GetDirectoryName(openDialog.FileName)
                    txtEquation.LoadFile(openDialog.FileName, RichTextBoxStreamType.PlainText)
                    Spec_Text_after_Load_or_Save = txtEquation.Text : txtResult.Text = ""
                    txtResultText_is_not_Empty = False
                    Current_Syn_Result = syn_result_enum.Initial
                    mnuSaveOutput.Enabled = False
                    mnuPrintOutput.Enabled = False
                    Rqmts_Spec_File_Name = openDialog.FileName
                    Call Update_Form_Caption()
                    Str_Config(44) = Rqmts_Spec_File_Name
                End If
            Else
                MsgBox(stdASCII)
            End If
        End If
        Exit Sub
Err_Handler:
        MsgBox("Open Error: " + Err.Description)
    End Sub

    ''' <summary>
    ''' With a known path it writes in place; otherwise it goes through Save As.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click, SaveToolStripButton.Click
        On Error GoTo Err_Handler
        If Not Rqmts_Spec_File_Name = "" Then
            txtEquation.SaveFile(Rqmts_Spec_File_Name, RichTextBoxStreamType.PlainText)
            ' The snapshot moves only after the write succeeds, so a failed write leaves the spec
            ' unsaved; Save_Changes_Query depends on this.
            Spec_Text_after_Load_or_Save = txtEquation.Text
        Else
            mnuSaveInput_Click(mnuSaveInput, Nothing)
        End If
        Exit Sub
Err_Handler:
        Call Save_Error(Rqmts_Spec_File_Name)
    End Sub

    Private Sub mnuSaveInput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveInput.Click
        On Error GoTo Err_Handler
        CommonDialog1Save.Filter = "Plain Text (*.txt)|*.txt"
        If Not CommonDialog1Save.ShowDialog() = DialogResult.Cancel Then
            ' Always written as plain text, whatever the file name's extension.
            txtEquation.SaveFile(CommonDialog1Save.FileName, RichTextBoxStreamType.PlainText)
            Spec_Text_after_Load_or_Save = txtEquation.Text
            Rqmts_Spec_File_Name = CommonDialog1Save.FileName
            Call Update_Form_Caption()
            Str_Config(44) = Rqmts_Spec_File_Name
        End If
        Exit Sub
Err_Handler:
        Call Save_Error(CommonDialog1Save.FileName)
    End Sub

    Private Sub mnuSaveOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveOutput.Click, SaveToolStripButton2.Click
        On Error GoTo Err_Handler
        CommonDialog1Save.Filter = "Plain Text (*.txt)|*.txt|Rich Text Format (*.rtf)|*.rtf"
        If Not CommonDialog1Save.ShowDialog() = DialogResult.Cancel Then
            ' Index 1 writes plain text; index 2 keeps the output's formatting as RTF.
            If CommonDialog1Save.FilterIndex = 1 Then
                txtResult.SaveFile(CommonDialog1Save.FileName, RichTextBoxStreamType.PlainText)
            ElseIf CommonDialog1Save.FilterIndex = 2 Then
                txtResult.SaveFile(CommonDialog1Save.FileName, RichTextBoxStreamType.RichText)
            End If
        End If
        Exit Sub
Err_Handler:
        Call Save_Error(CommonDialog1Save.FileName)
    End Sub
    ''' <summary>
    ''' Tells a read-only file apart from other failures; Err.Description comes from the On Error in
    ''' the calling handler.
    ''' </summary>
    Private Sub Save_Error(ByVal FName As String)
        If System.IO.File.Exists(FName) AndAlso (GetAttr(FName) And FileAttribute.ReadOnly) Then
            MsgBox("File is Read-Only")
        Else
            MsgBox("Save Error: " + Err.Description)
        End If
    End Sub

    Private Sub mnuSynHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSynHelp.Click, HelpToolStripButton.Click
        If File_Exists(SYN_Help_File_PathName, True) Then
            frmSynHelp.Show()
            frmSynHelp.Focus()
        End If
    End Sub

    Private Sub mnuWeb_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWeb.Click
        Launch_Address("http://www.solver.example/")
    End Sub

    Private Sub mnuSupport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSupport.Click
        Launch_Address("mailto:support@solver.example?subject=Simple Solver Comments")
    End Sub

    Private Sub mnuOverview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOverview.Click
        If File_Exists(SS_Overview_File_PathName, True) Then
            frmSS_Overview.Show()
            frmSS_Overview.Focus()
        End If
    End Sub

    Private Sub mnuTutorial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTutorial.Click
        Call Launch_Tutorial()
    End Sub

    Private Sub mnuAboutSS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAboutSS.Click
        About_SS()
    End Sub

    ''' <summary>
    ''' Input Signals mode disables the equation and circuit options. The C-format box is shown only
    ''' when Input Signals is off and Boolean equations are on.
    ''' </summary>
    Private Sub cbFormatOnly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbFormatOnly.CheckedChanged
        Option_Timing_Only = cbFormatOnly.Checked
        Str_Config(42) = Option_Timing_Only
        cbBooleanEqn.Enabled = Not cbFormatOnly.Checked
        cbFormatC.Visible = Not cbFormatOnly.Checked And cbBooleanEqn.Checked
        cbLogicCircuit.Enabled = Not cbFormatOnly.Checked
        Call Result_Redraw()
    End Sub

    ''' <summary>
    ''' Each option handler stores its setting in its Str_Config slot and then redraws, so the
    ''' change applies to the current result.
    ''' </summary>
    Private Sub cbBooleanEqn_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbBooleanEqn.CheckedChanged
        Boolean_Equation_Display = cbBooleanEqn.Checked
        Str_Config(46) = CStr(cbBooleanEqn.Checked)
        cbFormatC.Visible = Not cbFormatOnly.Checked And cbBooleanEqn.Checked
        Call Result_Redraw()
    End Sub
    Private Sub cbFormatC_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbFormatC.CheckedChanged
        Boolean_FormatC = cbFormatC.Checked
        Str_Config(47) = CStr(cbFormatC.Checked)
        Call Result_Redraw()
    End Sub
    Private Sub cbLogicCircuit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbLogicCircuit.CheckedChanged
        Logic_Circuit_Display = cbLogicCircuit.Checked
        Str_Config(48) = CStr(cbLogicCircuit.Checked)
        Call Result_Redraw()
    End Sub

    ''' <summary>
    ''' sender is late-bound under Option Strict Off; it only acts for the button that became
    ''' checked, because unchecking the old one also fires this.
    ''' </summary>
    Private Sub optWave_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optWave0.CheckedChanged, optWave1.CheckedChanged, optWave2.CheckedChanged, optWave3.CheckedChanged, optWave4.CheckedChanged
        If sender.Checked Then
            ' optWave0 to optWave4 give formats 0 to 4, the values Load reads back.
            Timing_Format = CInt(Mid(sender.Name, 8))
            Str_Config(43) = Timing_Format
            Call Result_Redraw()
        End If
    End Sub

    ''' <summary>
    ''' Applies changed display options. Solutions found by the last Go (result 3) are simulated
    ''' again from the solution queue while the spec is unchanged and no Simulation run has
    ''' cleared the queue; otherwise they are searched for again. A view of the input signals
    ''' (result 1) is redrawn, or cleared once Input Signals is off.
    ''' </summary>
    Private Sub Result_Redraw()
        ' Any other result, Initial included, leaves the output box as it is.
        If Current_Syn_Result = syn_result_enum.WAV_err Then
            If Spec_Text_after_DoIt = txtEquation.Text And Not Sim_Go_After_Syn_Go Then
                Call cmdDoIt_ReRun()
            Else
                ' A full run resets the globals first, which empties the queue before searching
                ' again.
                Call cmdDoIt_Click(Me, Nothing)
            End If
        ElseIf Current_Syn_Result = syn_result_enum.View_IN_OUT Then
            If Option_Timing_Only Then
                Call cmdDoIt_ReRun()
            Else
                txtResult.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Brings back the edit items that txtResult_Enter hid.
    ''' </summary>
    Private Sub txtEquation_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtEquation.Enter
        txtEquation_InFocus = True
        mnuUndo.Visible = True
        mnuRedo.Visible = True
        mnuCut.Visible = True
        mnuPaste.Visible = True
    End Sub

    Private Sub txtEquation_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtEquation.Leave
        txtEquation_InFocus = False
    End Sub

    Private Sub txtResult_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtResult.Enter
        txtResult_InFocus = True
        mnuUndo.Visible = False
        mnuRedo.Visible = False
        mnuCut.Visible = False
        mnuPaste.Visible = False
    End Sub

    Private Sub txtResult_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtResult.Leave
        txtResult_InFocus = False
    End Sub

    ''' <summary>
    ''' The reset must come before cmdDoIt_ReRun, which promotes the result to the solution state
    ''' only when it finds it Initial.
    ''' </summary>
    Private Sub cmdDoIt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDoIt.Click
        ' A redraw during a run must not empty the solution queue under it.
        If Not cmdDoIt.Enabled Then Exit Sub
        Current_Syn_Result = syn_result_enum.Initial
        Sim_Go_After_Syn_Go = False
        Call Initialize_Globals_Rerun()
        Call cmdDoIt_ReRun()
    End Sub

    ''' <summary>
    ''' The disabled Go button is the run-in-progress flag: it blocks re-entry and tells FormClosing
    ''' to refuse. DoEvents lets the grey button repaint before the long, blocking synthesis starts.
    ''' </summary>
    Private Sub cmdDoIt_ReRun()
        On Error GoTo Err_Handler
        If Not cmdDoIt.Enabled Then Exit Sub

        cmdDoIt.Enabled = False
        cmdDoIt.BackColor = Color.FromArgb(224, 224, 224)
        Application.DoEvents()

        ' Enabled at the start, so output that an error cuts short can still be saved or printed.
        mnuSaveOutput.Enabled = True
        mnuPrintOutput.Enabled = True

        ' Records this tool in the config before it is saved.
        Str_Config(1) = "SYN"
        If Not Rqmts_Spec_File_Name = "" Then Str_Config(44) = Rqmts_Spec_File_Name
        SaveConfig()
        Spec_Text_after_DoIt = txtEquation.Text

        Dim in_str As String = txtEquation.Text
        ' Every line end becomes CR LF, and tabs become single spaces, before the text is handed
        ' to synthesis.
        in_str = Replace(in_str, Chr(10), vbCrLf)
        in_str = Replace(in_str, Chr(9), Chr(32))

        SYN_Header = Format(Today) & "   " & Rqmts_Spec_File_Name

        ' Both output buffers and the character count are cleared, so the header starts a fresh
        ' report.
        sy_StrBuffer.Remove(0, sy_StrBuffer.Length)
        sy_StrBuf_char_count = 0
        sy_StrBuf_All.Remove(0, sy_StrBuf_All.Length)

        Call sy_put_line_mgr(SYN_Header)
        Call sy_put_line_mgr("")

        ' QPC1 is also where Check_if_ESC_key counts the elapsed time from.
        Call QueryPerformanceCounter(QPC1)

        txtResultText_is_not_Empty = False

        input_spec.Initialize(apptool.SYN)

        input_spec.in_str = in_str
        ' Hardware mode keeps the glitch and transition checks that reject circuits, and the
        ' NO_GLITches, NO_OUTPUT_GLITch and NO_FF_INItialize options.
        input_spec.HW_Mode = True
        input_spec.Input_Signals = Option_Timing_Only
        input_spec.Boolean_Equation = Boolean_Equation_Display
        input_spec.Boolean_FormatC = Boolean_FormatC
        input_spec.Netlist = False
        input_spec.Logic_Circuit = Logic_Circuit_Display
        input_spec.Timing_Format = Timing_Format
        input_spec.Waveform_CmdLine_SW = False

        ' Input Signals on with format 2 gives mode 2 and sets no option. Off with format 2 gives
        ' mode 2 and sets Option_ON(WAVEFORM_0+2). Format 0 with Input Signals on falls to the
        ' second branch and gives mode 0. Format 4 gives mode 3 either way.
        If input_spec.Input_Signals And _
         input_spec.Timing_Format >= 1 And input_spec.Timing_Format <= 3 Then
            input_spec.Waveform_print_mode = input_spec.Timing_Format
        ElseIf input_spec.Timing_Format >= 0 And input_spec.Timing_Format <= 3 Then
            input_spec.Waveform_print_mode = input_spec.Timing_Format
            Option_ON(WAVEFORM_0 + input_spec.Waveform_print_mode) = True
        Else
            input_spec.Waveform_print_mode = 3
        End If

        ' SYN_1 runs before SYN_2, and both report through sy_put_line_mgr into the shared
        ' buffers.
        Call SYN_1(input_spec)
        Call SYN_2(input_spec)
        txtResultText_is_not_Empty = True
        Call QueryPerformanceCounter(QPC2)

        ' Found solutions stay in the queue, and option changes simulate them again.
        If Current_Syn_Result = syn_result_enum.Initial And Circuit_solutions_count > 0 Then Current_Syn_Result = syn_result_enum.WAV_err

        If Test_SW Then
            If Not NETLIST_specified Then
                Call sy_put_line_mgr(" " & " " & FormatNumber(Visit_circuit_Count, 0))
            End If
        End If
        Call sy_put_line_mgr("")

        ' sy_StrBuffer still holds text not yet moved into sy_StrBuf_All.
        If sy_StrBuf_char_count > 0 Then
            sy_StrBuf_All.Append(sy_StrBuffer.ToString)
        End If

        txtResult.Text = sy_StrBuf_All.ToString
        txtResult.Focus()

        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = Color.Lime
        Exit Sub

' On an error, whatever output exists is shown and the button is re-enabled, so the window stays
' usable; the result state is not changed.
Err_Handler:
        MsgBox("SynWindow - " + Err.Description)
        If sy_StrBuf_char_count > 0 Then
            sy_StrBuf_All.Append(sy_StrBuffer.ToString)
        End If
        txtResult.Text = sy_StrBuf_All.ToString
        cmdDoIt.Enabled = True
        cmdDoIt.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' True when the user picks Cancel, or Yes and the save is cancelled or fails.
    ''' </summary>
    Private Function Save_Changes_Query() As Boolean
        Dim cancel As Boolean = False
        If Not Spec_Text_after_Load_or_Save = txtEquation.Text Then
            ' The window is brought forward so the prompt appears over it.
            Me.Show() : Me.Focus()
            Dim answer As Short = MsgBox("Save changes to Input Specification?", MsgBoxStyle.YesNoCancel, " Synthesis")
            If answer = MsgBoxResult.Yes Then
                Call mnuSave_Click(mnuSave, Nothing)
                ' The outcome is judged by the snapshot: mnuSave_Click updates it only after a
                ' successful write, so a cancelled Save As or a failed write returns True.
                cancel = Not Spec_Text_after_Load_or_Save = txtEquation.Text
            ElseIf answer = MsgBoxResult.Cancel Then
                cancel = True
            End If
        End If
        Return cancel
    End Function

    Private Sub mnuPageSetup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPageSetup.Click, PageSetupToolStripButton.Click
        PageSetupDialog1.PageSettings = PrintDocument1.DefaultPageSettings
        Try
            If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub PrintPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintPreviewToolStripButton.Click, PrintPreviewToolStripButton2.Click
        ' The second preview button previews the output box, and the other previews the spec.
        Call Print_Range(sender Is PrintPreviewToolStripButton2)
        PrintPreviewDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Output box or input box; the toolbar buttons use the older print dialog.
    ''' </summary>
    Private Sub Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrintInput.Click, PrintToolStripButton.Click, mnuPrintOutput.Click, PrintToolStripButton2.Click
        ' The output menu item and the second print button print the output box; the other two
        ' senders print the spec.
        Call Print_Range(sender Is mnuPrintOutput Or sender Is PrintToolStripButton2)
        PrintDialog1.UseEXDialog = Not TypeOf sender Is ToolStripButton
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If
        ' Put back so that later menu prints use the newer dialog.
        PrintDialog1.UseEXDialog = True
    End Sub
    ''' <summary>
    ''' Records the text and range that PrintPage uses.
    ''' </summary>
    Private Sub Print_Range(ByVal output As Boolean)
        Dim rtBox As RichTextBox = If(output, txtResult, txtEquation)
        PrintDialog1.AllowSelection = (rtBox.SelectionLength > 0)
        print_text_all = rtBox.Text
        If rtBox.SelectionLength > 0 Then
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection
            print_text_selected = rtBox.SelectedText
        Else
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        End If
    End Sub

    ''' <summary>
    ''' Character offset into the text being printed, kept between pages and reset after the last.
    ''' </summary>
    Dim l As Integer
    ''' <summary>
    ''' Each page draws the text remaining from offset l into the margin rectangle and moves l on by
    ''' the characters that fitted. For 5000 characters at 2000 per page, pages start at 0, 2000 and
    ''' 4000; then l reaches 5000 and is reset. Empty text prints one blank page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The spec box's font is used even when the output is printed.
        Dim aFont As New Font(txtEquation.Font.Name, txtEquation.Font.Size)
        Dim charsFitted, linesFilled As Integer
        Dim printHeight, printWidth As Integer
        With PrintDocument1.DefaultPageSettings
            printHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            printWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            ' PaperSize keeps its portrait dimensions in landscape.
            If .Landscape Then
                Dim temp As Integer = printHeight
                printHeight = printWidth
                printWidth = temp
            End If
        End With
        Dim rectP1 As New RectangleF(PrintDocument1.DefaultPageSettings.Margins.Left, PrintDocument1.DefaultPageSettings.Margins.Top, printWidth, printHeight)
        ' LineLimit draws only whole lines, so charsFitted matches what was actually drawn.
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        Dim s1 As String
        If PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.Selection Then
            s1 = print_text_selected
        Else
            s1 = print_text_all
        End If
        ' Mid is 1-based, so l+1 starts at the first character not yet printed.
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

    ''' <summary>
    ''' Sets up the context menu for the spec box; Paste is offered only when that box has focus and
    ''' the clipboard holds text.
    ''' </summary>
    Private Sub txtEquation_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles txtEquation.MouseUp
        If e.Button = MouseButtons.Right Then
            Mouse_over_txtEquation = True
            CutToolStripMenuItem.Visible = True
            CutToolStripMenuItem.Enabled = txtEquation.SelectionLength > 0
            CopyToolStripMenuItem.Enabled = txtEquation.SelectionLength > 0
            PasteToolStripMenuItem.Visible = True
            PasteToolStripMenuItem.Enabled = txtEquation_InFocus And (Clipboard.GetText <> "")
        End If
    End Sub
    ''' <summary>
    ''' The output box is read-only from here, so Cut and Paste are hidden.
    ''' </summary>
    Private Sub txtResult_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles txtResult.MouseUp
        If e.Button = MouseButtons.Right Then
            Mouse_over_txtEquation = False
            CutToolStripMenuItem.Visible = False
            CopyToolStripMenuItem.Enabled = txtResult.SelectionLength > 0
            PasteToolStripMenuItem.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Acts on whichever box was last right-clicked.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToolStripMenuItem.Click
        If Mouse_over_txtEquation Then
            Set_Clipboard(txtEquation.SelectedText)
        Else
            Set_Clipboard(txtResult.SelectedText)
        End If
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectAllToolStripMenuItem.Click
        If Mouse_over_txtEquation Then
            txtEquation.SelectAll()
        Else
            txtResult.SelectAll()
        End If
    End Sub

    Private Sub ToolStripComboBox1_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripComboBox1.DropDown
        ToolStripComboBox1_Change_in_Process = True
    End Sub
    ''' <summary>
    ''' Switching to another tool closes this window only before its first run and with the spec
    ''' unchanged.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Select Case ToolStripComboBox1.SelectedItem
            Case "Boolean" : frmBoolWindow.Show() : frmBoolWindow.Focus()
            Case "Permutation" : frmPermWindow.Show() : frmPermWindow.Focus()
            Case "Random" : frmRandWindow.Show() : frmRandWindow.Focus()
            Case "Simulation" : frmSimWindow.Show() : frmSimWindow.Focus()
            Case "Synthesis" : ToolStripComboBox1_Select_Self = True
        End Select
        If SYN_Header = "" And Spec_Text_after_Load_or_Save = txtEquation.Text _
         And Not ToolStripComboBox1_Select_Self Then
            frmSynHelp.Close()
            Me.Close()
        End If
        ' Both flags are cleared so Timer1 can reset the combo text on its next tick.
        ToolStripComboBox1_Select_Self = False
        ToolStripComboBox1_Change_in_Process = False
    End Sub
    ''' <summary>
    ''' Line and column are 1-based: with the caret at index 25 on a line that starts at index 20,
    ''' Col is 6.
    ''' </summary>
    Private Sub txtEquation_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtEquation.SelectionChanged
        StatusLabel1.Text = "Ln " & CStr(txtEquation.GetLineFromCharIndex(txtEquation.SelectionStart) + 1) _
 & "   Col " & CStr(txtEquation.SelectionStart - txtEquation.GetFirstCharIndexOfCurrentLine() + 1)
    End Sub
    Private Sub txtResult_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtResult.SelectionChanged
        ' FormatNumber adds thousands separators to long output line numbers.
        StatusLabel3.Text = "Ln " _
         & FormatNumber(txtResult.GetLineFromCharIndex(txtResult.SelectionStart) + 1, 0) _
         & "   Col " & CStr(txtResult.SelectionStart - txtResult.GetFirstCharIndexOfCurrentLine() + 1)
    End Sub

    ''' <summary>
    ''' Polls the window state: it resets the combo to this tool's name and enables the save, print
    ''' and clipboard buttons from the unsaved state, the output and the current focus and
    ''' selection.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If Not ToolStripComboBox1_Change_in_Process Then
            ToolStripComboBox1.Text = "Synthesis"
        End If
        Dim FileNotSaved As Boolean = Not Spec_Text_after_Load_or_Save = txtEquation.Text
        SaveToolStripButton.Enabled = FileNotSaved
        mnuSave.Enabled = FileNotSaved
        SaveToolStripButton2.Enabled = txtResultText_is_not_Empty
        PrintPreviewToolStripButton2.Enabled = txtResultText_is_not_Empty
        PrintToolStripButton2.Enabled = txtResultText_is_not_Empty

        If txtEquation_InFocus Then
            CutToolStripButton.Enabled = txtEquation.SelectionLength > 0
            CopyToolStripButton.Enabled = txtEquation.SelectionLength > 0
            PasteToolStripButton.Enabled = (Clipboard.GetText <> "")
        Else
            CutToolStripButton.Enabled = False
            CopyToolStripButton.Enabled = txtResult_InFocus AndAlso txtResult.SelectionLength > 0
            PasteToolStripButton.Enabled = False
        End If
    End Sub
End Class
