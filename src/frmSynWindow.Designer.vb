<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSynWindow
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSaveInput As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSaveOutput As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPrintInput As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPrintOutput As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents File As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuZoomIncrease As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuZoomDecrease As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents View As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuExamples As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSynHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOverview As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents seperator As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuAboutSS As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents txtResult As System.Windows.Forms.RichTextBox
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
	Public WithEvents txtEquation As System.Windows.Forms.RichTextBox
	Public WithEvents lblSplit As System.Windows.Forms.Label
	Public WithEvents lblOutputOptions As System.Windows.Forms.Label
	Public WithEvents lblOutput As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSynWindow))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblSplit = New System.Windows.Forms.Label()
        Me.cbFormatOnly = New System.Windows.Forms.CheckBox()
        Me.optWave4 = New System.Windows.Forms.RadioButton()
        Me.optWave3 = New System.Windows.Forms.RadioButton()
        Me.optWave2 = New System.Windows.Forms.RadioButton()
        Me.optWave1 = New System.Windows.Forms.RadioButton()
        Me.optWave0 = New System.Windows.Forms.RadioButton()
        Me.cbBooleanEqn = New System.Windows.Forms.CheckBox()
        Me.cbFormatC = New System.Windows.Forms.CheckBox()
        Me.cbLogicCircuit = New System.Windows.Forms.CheckBox()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.File = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveInput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintInput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.View = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuZoomIncrease = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomDecrease = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExamples = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSynHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.seperator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOverview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTutorial = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboutSS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.txtResult = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.txtEquation = New System.Windows.Forms.RichTextBox()
        Me.lblOutputOptions = New System.Windows.Forms.Label()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.cmdDoIt = New System.Windows.Forms.Button()
        Me.lblMoveFence = New System.Windows.Forms.Label()
        Me.gbTiming = New System.Windows.Forms.GroupBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageSetupToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PasteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MainMenu1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.gbTiming.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSplit
        '
        Me.lblSplit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSplit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSplit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSplit.Location = New System.Drawing.Point(583, 368)
        Me.lblSplit.Name = "lblSplit"
        Me.lblSplit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSplit.Size = New System.Drawing.Size(12, 4)
        Me.lblSplit.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.lblSplit, "Click & drag to move Input/Output border")
        '
        'cbFormatOnly
        '
        Me.cbFormatOnly.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbFormatOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbFormatOnly.AutoSize = True
        Me.cbFormatOnly.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFormatOnly.Location = New System.Drawing.Point(616, 391)
        Me.cbFormatOnly.Name = "cbFormatOnly"
        Me.cbFormatOnly.Size = New System.Drawing.Size(98, 19)
        Me.cbFormatOnly.TabIndex = 35
        Me.cbFormatOnly.TabStop = False
        Me.cbFormatOnly.Text = "Input Signals"
        Me.ToolTip1.SetToolTip(Me.cbFormatOnly, "View Input Signals without circuit synthesis")
        Me.cbFormatOnly.UseVisualStyleBackColor = True
        '
        'optWave4
        '
        Me.optWave4.AutoSize = True
        Me.optWave4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWave4.Location = New System.Drawing.Point(13, 116)
        Me.optWave4.Name = "optWave4"
        Me.optWave4.Size = New System.Drawing.Size(83, 19)
        Me.optWave4.TabIndex = 45
        Me.optWave4.Text = "Input Spec"
        Me.ToolTip1.SetToolTip(Me.optWave4, "Graphic unless WaveForm_0..3 in Input Spec OPTIONS")
        Me.optWave4.UseVisualStyleBackColor = True
        '
        'optWave3
        '
        Me.optWave3.AutoSize = True
        Me.optWave3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWave3.Location = New System.Drawing.Point(13, 93)
        Me.optWave3.Name = "optWave3"
        Me.optWave3.Size = New System.Drawing.Size(68, 19)
        Me.optWave3.TabIndex = 44
        Me.optWave3.Text = "Graphic"
        Me.ToolTip1.SetToolTip(Me.optWave3, "Graphical 0 1 x format")
        Me.optWave3.UseVisualStyleBackColor = True
        '
        'optWave2
        '
        Me.optWave2.AutoSize = True
        Me.optWave2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWave2.Location = New System.Drawing.Point(13, 70)
        Me.optWave2.Name = "optWave2"
        Me.optWave2.Size = New System.Drawing.Size(44, 19)
        Me.optWave2.TabIndex = 43
        Me.optWave2.Text = "_=x"
        Me.ToolTip1.SetToolTip(Me.optWave2, " Semi-graphical 0 1 x format")
        Me.optWave2.UseVisualStyleBackColor = True
        '
        'optWave1
        '
        Me.optWave1.AutoSize = True
        Me.optWave1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWave1.Location = New System.Drawing.Point(13, 47)
        Me.optWave1.Name = "optWave1"
        Me.optWave1.Size = New System.Drawing.Size(44, 19)
        Me.optWave1.TabIndex = 42
        Me.optWave1.Text = "01x"
        Me.ToolTip1.SetToolTip(Me.optWave1, "0 1 x(don't care) format")
        Me.optWave1.UseVisualStyleBackColor = True
        '
        'optWave0
        '
        Me.optWave0.AutoSize = True
        Me.optWave0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWave0.Location = New System.Drawing.Point(13, 24)
        Me.optWave0.Name = "optWave0"
        Me.optWave0.Size = New System.Drawing.Size(40, 19)
        Me.optWave0.TabIndex = 41
        Me.optWave0.Text = "Off"
        Me.ToolTip1.SetToolTip(Me.optWave0, "Inhibit Timing waveforms")
        Me.optWave0.UseVisualStyleBackColor = True
        '
        'cbBooleanEqn
        '
        Me.cbBooleanEqn.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbBooleanEqn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbBooleanEqn.AutoSize = True
        Me.cbBooleanEqn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBooleanEqn.Location = New System.Drawing.Point(616, 416)
        Me.cbBooleanEqn.Name = "cbBooleanEqn"
        Me.cbBooleanEqn.Size = New System.Drawing.Size(97, 19)
        Me.cbBooleanEqn.TabIndex = 46
        Me.cbBooleanEqn.TabStop = False
        Me.cbBooleanEqn.Text = "Boolean Eqn"
        Me.ToolTip1.SetToolTip(Me.cbBooleanEqn, "Show Boolean Equation")
        Me.cbBooleanEqn.UseVisualStyleBackColor = True
        '
        'cbFormatC
        '
        Me.cbFormatC.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbFormatC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbFormatC.AutoSize = True
        Me.cbFormatC.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFormatC.Location = New System.Drawing.Point(636, 441)
        Me.cbFormatC.Name = "cbFormatC"
        Me.cbFormatC.Size = New System.Drawing.Size(63, 19)
        Me.cbFormatC.TabIndex = 47
        Me.cbFormatC.TabStop = False
        Me.cbFormatC.Text = "!  &&&&  ||"
        Me.ToolTip1.SetToolTip(Me.cbFormatC, "C/C++ Format for Not, And, Or")
        Me.cbFormatC.UseVisualStyleBackColor = True
        Me.cbFormatC.Visible = False
        '
        'cbLogicCircuit
        '
        Me.cbLogicCircuit.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbLogicCircuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbLogicCircuit.AutoSize = True
        Me.cbLogicCircuit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbLogicCircuit.Location = New System.Drawing.Point(616, 466)
        Me.cbLogicCircuit.Name = "cbLogicCircuit"
        Me.cbLogicCircuit.Size = New System.Drawing.Size(94, 19)
        Me.cbLogicCircuit.TabIndex = 48
        Me.cbLogicCircuit.TabStop = False
        Me.cbLogicCircuit.Text = "Logic Circuit"
        Me.ToolTip1.SetToolTip(Me.cbLogicCircuit, "Show Logic Circuit")
        Me.cbLogicCircuit.UseVisualStyleBackColor = True
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.File, Me.mnuEdit, Me.View, Me.mnuExamples, Me.mnuHelp, Me.ToolStripComboBox1})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.ShowItemToolTips = True
        Me.MainMenu1.Size = New System.Drawing.Size(738, 27)
        Me.MainMenu1.TabIndex = 19
        '
        'File
        '
        Me.File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.ToolStripSeparator1, Me.mnuPageSetup, Me.mnuPrint})
        Me.File.Name = "File"
        Me.File.Size = New System.Drawing.Size(35, 23)
        Me.File.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuNew.Size = New System.Drawing.Size(176, 22)
        Me.mnuNew.Text = "&New"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOpen.Size = New System.Drawing.Size(176, 22)
        Me.mnuOpen.Text = "&Open"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSave.Size = New System.Drawing.Size(176, 22)
        Me.mnuSave.Text = "&Save Input"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveInput, Me.mnuSaveOutput})
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(176, 22)
        Me.mnuSaveAs.Text = "Save &As"
        '
        'mnuSaveInput
        '
        Me.mnuSaveInput.Name = "mnuSaveInput"
        Me.mnuSaveInput.Size = New System.Drawing.Size(161, 22)
        Me.mnuSaveInput.Text = "Save &Input As"
        '
        'mnuSaveOutput
        '
        Me.mnuSaveOutput.Name = "mnuSaveOutput"
        Me.mnuSaveOutput.Size = New System.Drawing.Size(161, 22)
        Me.mnuSaveOutput.Text = "Save &Output As"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(173, 6)
        '
        'mnuPageSetup
        '
        Me.mnuPageSetup.Name = "mnuPageSetup"
        Me.mnuPageSetup.Size = New System.Drawing.Size(176, 22)
        Me.mnuPageSetup.Text = "Page Set&up"
        '
        'mnuPrint
        '
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintInput, Me.mnuPrintOutput})
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(176, 22)
        Me.mnuPrint.Text = "&Print"
        '
        'mnuPrintInput
        '
        Me.mnuPrintInput.Name = "mnuPrintInput"
        Me.mnuPrintInput.Size = New System.Drawing.Size(144, 22)
        Me.mnuPrintInput.Text = "Print &Input"
        '
        'mnuPrintOutput
        '
        Me.mnuPrintOutput.Name = "mnuPrintOutput"
        Me.mnuPrintOutput.Size = New System.Drawing.Size(144, 22)
        Me.mnuPrintOutput.Text = "Print &Output"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUndo, Me.mnuRedo, Me.ToolStripSeparator2, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuSelectAll})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(37, 23)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuUndo
        '
        Me.mnuUndo.Enabled = False
        Me.mnuUndo.Name = "mnuUndo"
        Me.mnuUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuUndo.Size = New System.Drawing.Size(167, 22)
        Me.mnuUndo.Text = "&Undo"
        '
        'mnuRedo
        '
        Me.mnuRedo.Enabled = False
        Me.mnuRedo.Name = "mnuRedo"
        Me.mnuRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.mnuRedo.Size = New System.Drawing.Size(167, 22)
        Me.mnuRedo.Text = "&Redo"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(164, 6)
        '
        'mnuCut
        '
        Me.mnuCut.Enabled = False
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuCut.Size = New System.Drawing.Size(167, 22)
        Me.mnuCut.Text = "Cu&t"
        '
        'mnuCopy
        '
        Me.mnuCopy.Enabled = False
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(167, 22)
        Me.mnuCopy.Text = "&Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Enabled = False
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuPaste.Size = New System.Drawing.Size(167, 22)
        Me.mnuPaste.Text = "&Paste"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Enabled = False
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(167, 22)
        Me.mnuSelectAll.Text = "&Select All"
        '
        'View
        '
        Me.View.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuZoomIncrease, Me.mnuZoomDecrease})
        Me.View.Name = "View"
        Me.View.Size = New System.Drawing.Size(41, 23)
        Me.View.Text = "&View"
        '
        'MnuZoomIncrease
        '
        Me.MnuZoomIncrease.Name = "MnuZoomIncrease"
        Me.MnuZoomIncrease.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.MnuZoomIncrease.Size = New System.Drawing.Size(198, 22)
        Me.MnuZoomIncrease.Text = "Zoom &Increase"
        '
        'mnuZoomDecrease
        '
        Me.mnuZoomDecrease.Name = "mnuZoomDecrease"
        Me.mnuZoomDecrease.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuZoomDecrease.Size = New System.Drawing.Size(198, 22)
        Me.mnuZoomDecrease.Text = "Zoom &Decrease"
        '
        'mnuExamples
        '
        Me.mnuExamples.Name = "mnuExamples"
        Me.mnuExamples.Size = New System.Drawing.Size(64, 23)
        Me.mnuExamples.Text = "E&xamples"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSynHelp, Me.seperator, Me.mnuWeb, Me.mnuSupport, Me.separator2, Me.mnuOverview, Me.mnuTutorial, Me.mnuAboutSS})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(40, 23)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuSynHelp
        '
        Me.mnuSynHelp.Name = "mnuSynHelp"
        Me.mnuSynHelp.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuSynHelp.Size = New System.Drawing.Size(226, 22)
        Me.mnuSynHelp.Text = " Logic Synthesis &Help"
        '
        'seperator
        '
        Me.seperator.Name = "seperator"
        Me.seperator.Size = New System.Drawing.Size(223, 6)
        '
        'mnuWeb
        '
        Me.mnuWeb.Name = "mnuWeb"
        Me.mnuWeb.Size = New System.Drawing.Size(226, 22)
        Me.mnuWeb.Text = "Simple Solver on the &Web"
        Me.mnuWeb.ToolTipText = "Check for updates"
        '
        'mnuSupport
        '
        Me.mnuSupport.Name = "mnuSupport"
        Me.mnuSupport.Size = New System.Drawing.Size(226, 22)
        Me.mnuSupport.Text = "&Support"
        Me.mnuSupport.ToolTipText = "Ask questions, report problems, describe your application"
        '
        'separator2
        '
        Me.separator2.Name = "separator2"
        Me.separator2.Size = New System.Drawing.Size(223, 6)
        '
        'mnuOverview
        '
        Me.mnuOverview.Name = "mnuOverview"
        Me.mnuOverview.Size = New System.Drawing.Size(226, 22)
        Me.mnuOverview.Text = "&Overview"
        Me.mnuOverview.ToolTipText = "Overview of all tools"
        '
        'mnuTutorial
        '
        Me.mnuTutorial.Name = "mnuTutorial"
        Me.mnuTutorial.Size = New System.Drawing.Size(226, 22)
        Me.mnuTutorial.Text = "&Tutorial"
        Me.mnuTutorial.ToolTipText = "Simple Solver PowerPoint Tutorial"
        '
        'mnuAboutSS
        '
        Me.mnuAboutSS.Name = "mnuAboutSS"
        Me.mnuAboutSS.Size = New System.Drawing.Size(226, 22)
        Me.mnuAboutSS.Text = "&About Simple Solver"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripComboBox1.AutoCompleteCustomSource.AddRange(New String() {"Boolean", "Permutation", "Random", "Simulation", "Synthesis"})
        Me.ToolStripComboBox1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ToolStripComboBox1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ToolStripComboBox1.BackColor = System.Drawing.Color.White
        Me.ToolStripComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboBox1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripComboBox1.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Boolean", "Permutation", "Random", "Simulation", "Synthesis"})
        Me.ToolStripComboBox1.Margin = New System.Windows.Forms.Padding(40, 0, 1, 0)
        Me.ToolStripComboBox1.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(92, 23)
        Me.ToolStripComboBox1.Text = "Synthesis"
        Me.ToolStripComboBox1.ToolTipText = "open another Simple Solver tool"
        '
        'txtResult
        '
        Me.txtResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResult.BackColor = System.Drawing.Color.White
        Me.txtResult.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtResult.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResult.HideSelection = False
        Me.txtResult.Location = New System.Drawing.Point(16, 389)
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ReadOnly = True
        Me.txtResult.RightMargin = 26667
        Me.txtResult.Size = New System.Drawing.Size(561, 270)
        Me.txtResult.TabIndex = 8
        Me.txtResult.TabStop = False
        Me.txtResult.Text = ""
        Me.txtResult.WordWrap = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.SelectAllToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(129, 92)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'txtEquation
        '
        Me.txtEquation.AcceptsTab = True
        Me.txtEquation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEquation.BackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtEquation.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtEquation.EnableAutoDragDrop = True
        Me.txtEquation.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEquation.HideSelection = False
        Me.txtEquation.Location = New System.Drawing.Point(16, 90)
        Me.txtEquation.Name = "txtEquation"
        Me.txtEquation.RightMargin = 26667
        Me.txtEquation.Size = New System.Drawing.Size(561, 248)
        Me.txtEquation.TabIndex = 9
        Me.txtEquation.TabStop = False
        Me.txtEquation.Text = ""
        Me.txtEquation.WordWrap = False
        '
        'lblOutputOptions
        '
        Me.lblOutputOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOutputOptions.BackColor = System.Drawing.Color.White
        Me.lblOutputOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutputOptions.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOutputOptions.Location = New System.Drawing.Point(606, 366)
        Me.lblOutputOptions.Name = "lblOutputOptions"
        Me.lblOutputOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutputOptions.Size = New System.Drawing.Size(126, 23)
        Me.lblOutputOptions.TabIndex = 10
        Me.lblOutputOptions.Text = "Output Options"
        '
        'lblOutput
        '
        Me.lblOutput.BackColor = System.Drawing.Color.White
        Me.lblOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutput.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOutput.Location = New System.Drawing.Point(13, 368)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutput.Size = New System.Drawing.Size(161, 17)
        Me.lblOutput.TabIndex = 3
        Me.lblOutput.Text = "Output Circuits / Timing"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(129, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Input Specification"
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'PrintDocument1
        '
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'cmdDoIt
        '
        Me.cmdDoIt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDoIt.BackColor = System.Drawing.Color.Lime
        Me.cmdDoIt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDoIt.Location = New System.Drawing.Point(639, 214)
        Me.cmdDoIt.Name = "cmdDoIt"
        Me.cmdDoIt.Size = New System.Drawing.Size(41, 29)
        Me.cmdDoIt.TabIndex = 1
        Me.cmdDoIt.TabStop = False
        Me.cmdDoIt.Text = "Go"
        Me.cmdDoIt.UseVisualStyleBackColor = False
        '
        'lblMoveFence
        '
        Me.lblMoveFence.AllowDrop = True
        Me.lblMoveFence.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMoveFence.BackColor = System.Drawing.Color.White
        Me.lblMoveFence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMoveFence.Location = New System.Drawing.Point(578, 83)
        Me.lblMoveFence.Name = "lblMoveFence"
        Me.lblMoveFence.Size = New System.Drawing.Size(22, 568)
        Me.lblMoveFence.TabIndex = 43
        '
        'gbTiming
        '
        Me.gbTiming.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTiming.Controls.Add(Me.optWave4)
        Me.gbTiming.Controls.Add(Me.optWave3)
        Me.gbTiming.Controls.Add(Me.optWave2)
        Me.gbTiming.Controls.Add(Me.optWave1)
        Me.gbTiming.Controls.Add(Me.optWave0)
        Me.gbTiming.ForeColor = System.Drawing.Color.Black
        Me.gbTiming.Location = New System.Drawing.Point(604, 510)
        Me.gbTiming.Name = "gbTiming"
        Me.gbTiming.Size = New System.Drawing.Size(110, 148)
        Me.gbTiming.TabIndex = 44
        Me.gbTiming.TabStop = False
        Me.gbTiming.Text = "Timing Format"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.ToolStripSeparator4, Me.PageSetupToolStripButton, Me.PrintPreviewToolStripButton, Me.PrintToolStripButton, Me.toolStripSeparator, Me.CutToolStripButton, Me.CopyToolStripButton, Me.PasteToolStripButton, Me.toolStripSeparator3, Me.HelpToolStripButton, Me.SaveToolStripButton2, Me.PrintPreviewToolStripButton2, Me.PrintToolStripButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 27)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(738, 25)
        Me.ToolStrip1.TabIndex = 49
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "&New"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "&Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "&Save"
        Me.SaveToolStripButton.ToolTipText = "Save Input"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'PageSetupToolStripButton
        '
        Me.PageSetupToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PageSetupToolStripButton.Image = CType(resources.GetObject("PageSetupToolStripButton.Image"), System.Drawing.Image)
        Me.PageSetupToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PageSetupToolStripButton.Name = "PageSetupToolStripButton"
        Me.PageSetupToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PageSetupToolStripButton.ToolTipText = "Page Setup"
        '
        'PrintPreviewToolStripButton
        '
        Me.PrintPreviewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewToolStripButton.Image = CType(resources.GetObject("PrintPreviewToolStripButton.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolStripButton.Name = "PrintPreviewToolStripButton"
        Me.PrintPreviewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreviewToolStripButton.ToolTipText = "Print Preview Input"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "&Print"
        Me.PrintToolStripButton.ToolTipText = "Print Input"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'CutToolStripButton
        '
        Me.CutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CutToolStripButton.Image = CType(resources.GetObject("CutToolStripButton.Image"), System.Drawing.Image)
        Me.CutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolStripButton.Name = "CutToolStripButton"
        Me.CutToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CutToolStripButton.Text = "Cu&t"
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyToolStripButton.Image = CType(resources.GetObject("CopyToolStripButton.Image"), System.Drawing.Image)
        Me.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CopyToolStripButton.Text = "&Copy"
        '
        'PasteToolStripButton
        '
        Me.PasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PasteToolStripButton.Image = CType(resources.GetObject("PasteToolStripButton.Image"), System.Drawing.Image)
        Me.PasteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripButton.Name = "PasteToolStripButton"
        Me.PasteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PasteToolStripButton.Text = "&Paste"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'SaveToolStripButton2
        '
        Me.SaveToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton2.Enabled = False
        Me.SaveToolStripButton2.Image = CType(resources.GetObject("SaveToolStripButton2.Image"), System.Drawing.Image)
        Me.SaveToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton2.Margin = New System.Windows.Forms.Padding(40, 1, 0, 2)
        Me.SaveToolStripButton2.Name = "SaveToolStripButton2"
        Me.SaveToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton2.Text = "&Save"
        Me.SaveToolStripButton2.ToolTipText = "Save Output"
        '
        'PrintPreviewToolStripButton2
        '
        Me.PrintPreviewToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewToolStripButton2.Enabled = False
        Me.PrintPreviewToolStripButton2.Image = CType(resources.GetObject("PrintPreviewToolStripButton2.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolStripButton2.Name = "PrintPreviewToolStripButton2"
        Me.PrintPreviewToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreviewToolStripButton2.ToolTipText = "Print  Preview Output"
        '
        'PrintToolStripButton2
        '
        Me.PrintToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton2.Enabled = False
        Me.PrintToolStripButton2.Image = CType(resources.GetObject("PrintToolStripButton2.Image"), System.Drawing.Image)
        Me.PrintToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton2.Name = "PrintToolStripButton2"
        Me.PrintToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton2.Text = "&Print"
        Me.PrintToolStripButton2.ToolTipText = "Print Output"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1, Me.StatusLabel2, Me.StatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 669)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(738, 22)
        Me.StatusStrip1.TabIndex = 51
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(60, 17)
        Me.StatusLabel1.Text = "Ln 1   Col 1"
        '
        'StatusLabel2
        '
        Me.StatusLabel2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.StatusLabel2.Name = "StatusLabel2"
        Me.StatusLabel2.Size = New System.Drawing.Size(67, 17)
        Me.StatusLabel2.Text = "                    "
        '
        'StatusLabel3
        '
        Me.StatusLabel3.Name = "StatusLabel3"
        Me.StatusLabel3.Size = New System.Drawing.Size(60, 17)
        Me.StatusLabel3.Text = "Ln 1   Col 1"
        '
        'frmSynWindow
        '
        Me.AcceptButton = Me.cmdDoIt
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(738, 691)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.cbLogicCircuit)
        Me.Controls.Add(Me.cbFormatC)
        Me.Controls.Add(Me.cbBooleanEqn)
        Me.Controls.Add(Me.cmdDoIt)
        Me.Controls.Add(Me.cbFormatOnly)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.txtEquation)
        Me.Controls.Add(Me.lblSplit)
        Me.Controls.Add(Me.lblOutputOptions)
        Me.Controls.Add(Me.lblMoveFence)
        Me.Controls.Add(Me.lblOutput)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.gbTiming)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.Name = "frmSynWindow"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Logic Synthesis"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.gbTiming.ResumeLayout(False)
        Me.gbTiming.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbFormatOnly As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdDoIt As System.Windows.Forms.Button
    Friend WithEvents lblMoveFence As System.Windows.Forms.Label
    Friend WithEvents mnuWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents gbTiming As System.Windows.Forms.GroupBox
    Friend WithEvents optWave4 As System.Windows.Forms.RadioButton
    Friend WithEvents optWave3 As System.Windows.Forms.RadioButton
    Friend WithEvents optWave2 As System.Windows.Forms.RadioButton
    Friend WithEvents optWave1 As System.Windows.Forms.RadioButton
    Friend WithEvents optWave0 As System.Windows.Forms.RadioButton
    Friend WithEvents mnuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cbBooleanEqn As System.Windows.Forms.CheckBox
    Friend WithEvents cbFormatC As System.Windows.Forms.CheckBox
    Friend WithEvents cbLogicCircuit As System.Windows.Forms.CheckBox
    Public WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PageSetupToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreviewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PasteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreviewToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuTutorial As System.Windows.Forms.ToolStripMenuItem
#End Region 
End Class
