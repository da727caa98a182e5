<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSynHelp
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
	Public WithEvents mnuHelpPrint As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents txtHelp As System.Windows.Forms.RichTextBox
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuHelpPrint = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPageSetup = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
		Me.txtHelp = New System.Windows.Forms.RichTextBox
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
		Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
		Me.MainMenu1.SuspendLayout()
		Me.ContextMenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpPrint})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(672, 24)
		Me.MainMenu1.TabIndex = 1
		'
		'mnuHelpPrint
		'
		Me.mnuHelpPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPageSetup, Me.mnuPrint})
		Me.mnuHelpPrint.Name = "mnuHelpPrint"
		Me.mnuHelpPrint.Size = New System.Drawing.Size(35, 20)
		Me.mnuHelpPrint.Text = "&File"
		'
		'mnuPageSetup
		'
		Me.mnuPageSetup.Name = "mnuPageSetup"
		Me.mnuPageSetup.Size = New System.Drawing.Size(140, 22)
		Me.mnuPageSetup.Text = "Page Set&up"
		'
		'mnuPrint
		'
		Me.mnuPrint.Name = "mnuPrint"
		Me.mnuPrint.Size = New System.Drawing.Size(140, 22)
		Me.mnuPrint.Text = "&Print"
		'
		'txtHelp
		'
		Me.txtHelp.BackColor = System.Drawing.Color.White
		Me.txtHelp.ContextMenuStrip = Me.ContextMenuStrip1
		Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtHelp.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtHelp.HideSelection = False
		Me.txtHelp.Location = New System.Drawing.Point(0, 24)
		Me.txtHelp.Name = "txtHelp"
		Me.txtHelp.ReadOnly = True
		Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
		Me.txtHelp.Size = New System.Drawing.Size(672, 535)
		Me.txtHelp.TabIndex = 0
		Me.txtHelp.TabStop = False
		Me.txtHelp.Text = "help"
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.SelectAllToolStripMenuItem})
		Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
		Me.ContextMenuStrip1.Size = New System.Drawing.Size(168, 48)
		'
		'CopyToolStripMenuItem
		'
		Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
		Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
		Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
		Me.CopyToolStripMenuItem.Text = "Copy"
		'
		'SelectAllToolStripMenuItem
		'
		Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
		Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
		Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
		Me.SelectAllToolStripMenuItem.Text = "Select All"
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
		Me.PrintDialog1.AllowPrintToFile = False
		Me.PrintDialog1.AllowSelection = True
		Me.PrintDialog1.Document = Me.PrintDocument1
		Me.PrintDialog1.UseEXDialog = True
		'
		'frmSynHelp
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(672, 559)
		Me.Controls.Add(txtHelp)
		Me.Controls.Add(MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Location = New System.Drawing.Point(4, 42)
		Me.Name = "frmSynHelp"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = " Logic Synthesis Help"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.ContextMenuStrip1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents mnuPageSetup As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
	Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
	Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
	Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
