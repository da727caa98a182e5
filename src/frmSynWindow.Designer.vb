<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSynWindow
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend ToolTip1 As ToolTip
    Friend WithEvents File, mnuNew, mnuOpen, mnuSave, mnuSaveAs, mnuSaveInput, mnuSaveOutput, mnuPageSetup, mnuPrint, mnuPrintInput, mnuPrintOutput, _
        mnuEdit, mnuUndo, mnuRedo, mnuCut, mnuCopy, mnuPaste, mnuSelectAll, View, MnuZoomIncrease, mnuZoomDecrease, mnuExamples, _
        mnuHelp, mnuSynHelp, mnuWeb, mnuSupport, mnuOverview, mnuTutorial, mnuAboutSS, _
        CutToolStripMenuItem, CopyToolStripMenuItem, PasteToolStripMenuItem, SelectAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MainMenu1 As MenuStrip
    Friend WithEvents ToolStripComboBox1 As ToolStripComboBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Public WithEvents txtResult, txtEquation As RichTextBox
    Friend CommonDialog1Open As OpenFileDialog
    Friend CommonDialog1Save As SaveFileDialog
    Friend WithEvents lblSplit, lblOutputOptions, lblOutput, Label1, lblMoveFence As Label
    Friend WithEvents cbFormatOnly, cbBooleanEqn, cbFormatC, cbLogicCircuit As CheckBox
    Friend WithEvents optWave0, optWave1, optWave2, optWave3, optWave4 As RadioButton
    Friend WithEvents gbTiming As GroupBox
    Friend WithEvents cmdDoIt As Button
    Friend WithEvents PageSetupDialog1 As PageSetupDialog
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents NewToolStripButton, OpenToolStripButton, SaveToolStripButton, PageSetupToolStripButton, PrintPreviewToolStripButton, PrintToolStripButton, _
        CutToolStripButton, CopyToolStripButton, PasteToolStripButton, HelpToolStripButton, SaveToolStripButton2, PrintPreviewToolStripButton2, PrintToolStripButton2 As ToolStripButton
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents StatusLabel1, StatusLabel2, StatusLabel3 As ToolStripStatusLabel

    ''' <summary>
    ''' The controls of frmSimWindow without its Mode group.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSynWindow))
        Dim f9 As New Font("Arial", 9.0!)
        Dim fBold As New Font("Arial", 9.75!, FontStyle.Bold)
        Dim fCourier As New Font("Courier New", 9.75!)
        Dim TR As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Right
        Dim TLR As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Dim i As Integer
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.MainMenu1 = New MenuStrip()
        Me.ToolStrip1 = New ToolStrip()
        Me.StatusStrip1 = New StatusStrip()
        Me.ContextMenuStrip1 = New ContextMenuStrip(Me.components)
        Me.gbTiming = New GroupBox()
        Me.MainMenu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gbTiming.SuspendLayout()
        Me.SuspendLayout()

        ' Input and output boxes, split bar and labels
        Me.txtEquation = New RichTextBox() With {.AcceptsTab = True, .Anchor = TLR, .BackColor = Color.FromArgb(155, 195, 245), .ContextMenuStrip = Me.ContextMenuStrip1, .EnableAutoDragDrop = True, _
            .Font = fCourier, .HideSelection = False, .Location = New Point(16, 90), .RightMargin = 26667, .Size = New Size(561, 248), .TabStop = False, .WordWrap = False}
        Me.txtResult = New RichTextBox() With {.Anchor = TLR, .BackColor = Color.White, .ContextMenuStrip = Me.ContextMenuStrip1, .Font = fCourier, .HideSelection = False, _
            .Location = New Point(16, 389), .ReadOnly = True, .RightMargin = 26667, .Size = New Size(561, 270), .TabStop = False, .WordWrap = False}
        Me.lblSplit = New Label() With {.Anchor = TR, .BackColor = Color.FromArgb(192, 192, 192), .Font = New Font("Arial", 8.0!), .Location = New Point(583, 368), .Size = New Size(12, 4)}
        Me.ToolTip1.SetToolTip(Me.lblSplit, "Click & drag to move Input/Output border")
        Me.lblMoveFence = New Label() With {.AllowDrop = True, .Anchor = TR Or AnchorStyles.Bottom, .Location = New Point(578, 83), .Size = New Size(22, 568)}
        Me.Label1 = New Label() With {.Font = fBold, .Location = New Point(13, 67), .Size = New Size(129, 18), .Text = "Input Specification"}
        Me.lblOutput = New Label() With {.Font = fBold, .Location = New Point(13, 368), .Size = New Size(161, 17), .Text = "Output Circuits / Timing"}
        Me.lblOutputOptions = New Label() With {.Anchor = TR, .Font = fBold, .Location = New Point(606, 366), .Size = New Size(126, 23), .Text = "Output Options"}

        ' Menus
        Me.mnuNew = New ToolStripMenuItem("&New") With {.ShortcutKeys = Keys.Control Or Keys.N}
        Me.mnuOpen = New ToolStripMenuItem("&Open") With {.ShortcutKeys = Keys.Control Or Keys.O}
        Me.mnuSave = New ToolStripMenuItem("&Save Input") With {.ShortcutKeys = Keys.Control Or Keys.S}
        Me.mnuSaveInput = New ToolStripMenuItem("Save &Input As")
        Me.mnuSaveOutput = New ToolStripMenuItem("Save &Output As")
        Me.mnuSaveAs = New ToolStripMenuItem("Save &As")
        Me.mnuSaveAs.DropDownItems.AddRange(New ToolStripItem() {Me.mnuSaveInput, Me.mnuSaveOutput})
        Me.mnuPageSetup = New ToolStripMenuItem("Page Set&up")
        Me.mnuPrintInput = New ToolStripMenuItem("Print &Input")
        Me.mnuPrintOutput = New ToolStripMenuItem("Print &Output")
        Me.mnuPrint = New ToolStripMenuItem("&Print")
        Me.mnuPrint.DropDownItems.AddRange(New ToolStripItem() {Me.mnuPrintInput, Me.mnuPrintOutput})
        Me.File = New ToolStripMenuItem("&File")
        Me.File.DropDownItems.AddRange(New ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, New ToolStripSeparator(), Me.mnuPageSetup, Me.mnuPrint})
        Me.mnuUndo = New ToolStripMenuItem("&Undo") With {.ShortcutKeys = Keys.Control Or Keys.Z, .Enabled = False}
        Me.mnuRedo = New ToolStripMenuItem("&Redo") With {.ShortcutKeys = Keys.Control Or Keys.Y, .Enabled = False}
        Me.mnuCut = New ToolStripMenuItem("Cu&t") With {.ShortcutKeys = Keys.Control Or Keys.X, .Enabled = False}
        Me.mnuCopy = New ToolStripMenuItem("&Copy") With {.ShortcutKeys = Keys.Control Or Keys.C, .Enabled = False}
        Me.mnuPaste = New ToolStripMenuItem("&Paste") With {.ShortcutKeys = Keys.Control Or Keys.V, .Enabled = False}
        Me.mnuSelectAll = New ToolStripMenuItem("&Select All") With {.ShortcutKeys = Keys.Control Or Keys.A, .Enabled = False}
        Me.mnuEdit = New ToolStripMenuItem("&Edit")
        Me.mnuEdit.DropDownItems.AddRange(New ToolStripItem() {Me.mnuUndo, Me.mnuRedo, New ToolStripSeparator(), Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuSelectAll})
        Me.MnuZoomIncrease = New ToolStripMenuItem("Zoom &Increase") With {.ShortcutKeys = Keys.Control Or Keys.I}
        Me.mnuZoomDecrease = New ToolStripMenuItem("Zoom &Decrease") With {.ShortcutKeys = Keys.Control Or Keys.D}
        Me.View = New ToolStripMenuItem("&View")
        Me.View.DropDownItems.AddRange(New ToolStripItem() {Me.MnuZoomIncrease, Me.mnuZoomDecrease})
        Me.mnuExamples = New ToolStripMenuItem("E&xamples")
        Me.mnuSynHelp = New ToolStripMenuItem(" Logic Synthesis &Help") With {.ShortcutKeys = Keys.Control Or Keys.H}
        Me.mnuWeb = New ToolStripMenuItem("Simple Solver on the &Web") With {.ToolTipText = "Check for updates"}
        Me.mnuSupport = New ToolStripMenuItem("&Support") With {.ToolTipText = "Ask questions, report problems, describe your application"}
        Me.mnuOverview = New ToolStripMenuItem("&Overview") With {.ToolTipText = "Overview of all tools"}
        Me.mnuTutorial = New ToolStripMenuItem("&Tutorial") With {.ToolTipText = "Simple Solver PowerPoint Tutorial"}
        Me.mnuAboutSS = New ToolStripMenuItem("&About Simple Solver")
        Me.mnuHelp = New ToolStripMenuItem("&Help")
        Me.mnuHelp.DropDownItems.AddRange(New ToolStripItem() {Me.mnuSynHelp, New ToolStripSeparator(), Me.mnuWeb, Me.mnuSupport, New ToolStripSeparator(), Me.mnuOverview, Me.mnuTutorial, Me.mnuAboutSS})
        Me.ToolStripComboBox1 = New ToolStripComboBox()
        With Me.ToolStripComboBox1
            .Alignment = ToolStripItemAlignment.Right
            .AutoCompleteMode = AutoCompleteMode.Suggest
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .FlatStyle = FlatStyle.Standard
            .Font = f9
            .ForeColor = Color.Blue
            .Items.AddRange(New Object() {"Boolean", "Permutation", "Random", "Simulation", "Synthesis"})
            .Margin = New Padding(40, 0, 1, 0)
            .Text = "Synthesis"
            .ToolTipText = "open another Simple Solver tool"
        End With
        Me.MainMenu1.Items.AddRange(New ToolStripItem() {Me.File, Me.mnuEdit, Me.View, Me.mnuExamples, Me.mnuHelp, Me.ToolStripComboBox1})
        Me.MainMenu1.ShowItemToolTips = True
        Me.ToolStripComboBox1.Size = New Size(92, 23)
        Me.MainMenu1.Size = New Size(738, 27)

        Me.CutToolStripMenuItem = New ToolStripMenuItem("Cut")
        Me.CopyToolStripMenuItem = New ToolStripMenuItem("Copy")
        Me.PasteToolStripMenuItem = New ToolStripMenuItem("Paste")
        Me.SelectAllToolStripMenuItem = New ToolStripMenuItem("Select All")
        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.SelectAllToolStripMenuItem})

        ' Toolbar: image keys are the button names.
        Me.NewToolStripButton = New ToolStripButton("&New")
        Me.OpenToolStripButton = New ToolStripButton("&Open")
        Me.SaveToolStripButton = New ToolStripButton("&Save") With {.ToolTipText = "Save Input"}
        Me.PageSetupToolStripButton = New ToolStripButton() With {.ToolTipText = "Page Setup"}
        Me.PrintPreviewToolStripButton = New ToolStripButton() With {.ToolTipText = "Print Preview Input"}
        Me.PrintToolStripButton = New ToolStripButton("&Print") With {.ToolTipText = "Print Input"}
        Me.CutToolStripButton = New ToolStripButton("Cu&t")
        Me.CopyToolStripButton = New ToolStripButton("&Copy")
        Me.PasteToolStripButton = New ToolStripButton("&Paste")
        Me.HelpToolStripButton = New ToolStripButton("He&lp")
        Me.SaveToolStripButton2 = New ToolStripButton("&Save") With {.ToolTipText = "Save Output", .Enabled = False, .Margin = New Padding(40, 1, 0, 2)}
        Me.PrintPreviewToolStripButton2 = New ToolStripButton() With {.ToolTipText = "Print  Preview Output", .Enabled = False}
        Me.PrintToolStripButton2 = New ToolStripButton("&Print") With {.ToolTipText = "Print Output", .Enabled = False}
        Dim tb() As ToolStripButton = {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.PageSetupToolStripButton, Me.PrintPreviewToolStripButton, Me.PrintToolStripButton, _
            Me.CutToolStripButton, Me.CopyToolStripButton, Me.PasteToolStripButton, Me.HelpToolStripButton, Me.SaveToolStripButton2, Me.PrintPreviewToolStripButton2, Me.PrintToolStripButton2}
        Dim tbKey() As String = {"NewToolStripButton", "OpenToolStripButton", "SaveToolStripButton", "PageSetupToolStripButton", "PrintPreviewToolStripButton", "PrintToolStripButton", _
            "CutToolStripButton", "CopyToolStripButton", "PasteToolStripButton", "HelpToolStripButton", "SaveToolStripButton2", "PrintPreviewToolStripButton2", "PrintToolStripButton2"}
        For i = 0 To UBound(tb)
            tb(i).DisplayStyle = ToolStripItemDisplayStyle.Image
            tb(i).Image = CType(resources.GetObject(tbKey(i) & ".Image"), Image)
            tb(i).ImageTransparentColor = Color.Magenta
        Next
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, New ToolStripSeparator(), Me.PageSetupToolStripButton, Me.PrintPreviewToolStripButton, Me.PrintToolStripButton, New ToolStripSeparator(), _
            Me.CutToolStripButton, Me.CopyToolStripButton, Me.PasteToolStripButton, New ToolStripSeparator(), Me.HelpToolStripButton, Me.SaveToolStripButton2, Me.PrintPreviewToolStripButton2, Me.PrintToolStripButton2})

        Me.StatusLabel1 = New ToolStripStatusLabel("Ln 1   Col 1")
        Me.StatusLabel2 = New ToolStripStatusLabel(Space(20)) With {.BackColor = SystemColors.ButtonFace}
        Me.StatusLabel3 = New ToolStripStatusLabel("Ln 1   Col 1")
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.StatusLabel1, Me.StatusLabel2, Me.StatusLabel3})

        ' Go and the output options
        Me.cmdDoIt = New Button() With {.Anchor = TR, .BackColor = Color.Lime, .Font = New Font("Arial", 9.0!, FontStyle.Bold), .Location = New Point(639, 214), .Size = New Size(41, 29), _
            .TabStop = False, .Text = "Go", .UseVisualStyleBackColor = False}
        Me.cbFormatOnly = New CheckBox() With {.Location = New Point(616, 391), .Size = New Size(98, 19), .Text = "Input Signals"}
        Me.cbBooleanEqn = New CheckBox() With {.Location = New Point(616, 416), .Size = New Size(97, 19), .Text = "Boolean Eqn"}
        Me.cbFormatC = New CheckBox() With {.Location = New Point(636, 441), .Size = New Size(63, 19), .Text = "!  &&&&  ||", .Visible = False}
        Me.cbLogicCircuit = New CheckBox() With {.Location = New Point(616, 466), .Size = New Size(94, 19), .Text = "Logic Circuit"}
        For Each cb As CheckBox In New CheckBox() {Me.cbFormatOnly, Me.cbBooleanEqn, Me.cbFormatC, Me.cbLogicCircuit}
            cb.Anchor = TR : cb.AutoSize = True : cb.Font = f9 : cb.TabStop = False
        Next
        Me.ToolTip1.SetToolTip(Me.cbFormatOnly, "View Input Signals without circuit synthesis")
        Me.ToolTip1.SetToolTip(Me.cbBooleanEqn, "Show Boolean Equation")
        Me.ToolTip1.SetToolTip(Me.cbFormatC, "C/C++ Format for Not, And, Or")
        Me.ToolTip1.SetToolTip(Me.cbLogicCircuit, "Show Logic Circuit")
        Me.optWave0 = New RadioButton() With {.Size = New Size(40, 19), .Text = "Off"}
        Me.optWave1 = New RadioButton() With {.Size = New Size(44, 19), .Text = "01x"}
        Me.optWave2 = New RadioButton() With {.Size = New Size(44, 19), .Text = "_=x"}
        Me.optWave3 = New RadioButton() With {.Size = New Size(68, 19), .Text = "Graphic"}
        Me.optWave4 = New RadioButton() With {.Size = New Size(83, 19), .Text = "Input Spec"}
        Dim ow() As RadioButton = {Me.optWave0, Me.optWave1, Me.optWave2, Me.optWave3, Me.optWave4}
        Dim owTip() As String = {"Inhibit Timing waveforms", "0 1 x(don't care) format", " Semi-graphical 0 1 x format", "Graphical 0 1 x format", "Graphic unless WaveForm_0..3 in Input Spec OPTIONS"}
        For i = 0 To 4
            ow(i).Name = "optWave" & i
            ow(i).AutoSize = True
            ow(i).Font = f9
            ow(i).Location = New Point(13, 24 + 23 * i)
            Me.ToolTip1.SetToolTip(ow(i), owTip(i))
            Me.gbTiming.Controls.Add(ow(i))
        Next
        With Me.gbTiming
            .Anchor = TR
            .ForeColor = Color.Black
            .Location = New Point(604, 510)
            .Size = New Size(110, 148)
            .TabStop = False
            .Text = "Timing Format"
        End With

        ' Dialogs, printing and the timer
        Me.CommonDialog1Open = New OpenFileDialog()
        Me.CommonDialog1Save = New SaveFileDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New PageSetupDialog() With {.Document = Me.PrintDocument1}
        Me.PrintDialog1 = New PrintDialog() With {.Document = Me.PrintDocument1, .UseEXDialog = True}
        Me.PrintPreviewDialog1 = New PrintPreviewDialog() With {.ClientSize = New Size(400, 300), .Document = Me.PrintDocument1, .Visible = False}
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), Icon)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components) With {.Enabled = True}

        Me.AcceptButton = Me.cmdDoIt
        Me.AutoScaleDimensions = New SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.White
        Me.ClientSize = New Size(738, 691)
        Me.Controls.AddRange(New Control() {Me.StatusStrip1, Me.ToolStrip1, Me.cbLogicCircuit, Me.cbFormatC, Me.cbBooleanEqn, Me.cmdDoIt, Me.cbFormatOnly, Me.txtResult, Me.txtEquation, _
            Me.lblSplit, Me.lblOutputOptions, Me.lblMoveFence, Me.lblOutput, Me.Label1, Me.MainMenu1, Me.gbTiming})
        Me.Font = New Font("Arial", 9.75!)
        Me.KeyPreview = True
        Me.Location = New Point(4, 42)
        Me.StartPosition = FormStartPosition.Manual
        Me.Text = " Logic Synthesis"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gbTiming.ResumeLayout(False)
        Me.gbTiming.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
