<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSavegames = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuActivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStartGame = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWelcome = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblActiveProfile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgvMods = New System.Windows.Forms.DataGridView()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.txtDetails = New System.Windows.Forms.TextBox()
        Me.lvImages = New System.Windows.Forms.ListView()
        Me.colMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.dgvMods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuProfiles, Me.mnuStartGame, Me.mnuSearch, Me.mnuHelp})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSettings, Me.mnuSavegames})
        Me.mnuFile.Text = "&File"
        Me.mnuSettings.Text = "&Settings..."
        Me.mnuSavegames.Text = "Save&games..."
        '
        'mnuProfiles
        '
        Me.mnuProfiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewProfile, Me.mnuActivate, Me.mnuReset})
        Me.mnuProfiles.Text = "&Profiles"
        Me.mnuNewProfile.Text = "&New profile..."
        Me.mnuActivate.Text = "&Activate the selected profile"
        Me.mnuReset.Text = "&Turn the profile override off"
        Me.mnuStartGame.Text = "Start &game"
        Me.mnuSearch.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuSearch.Text = "Sea&rch"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblActiveProfile})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWelcome})
        Me.mnuHelp.Text = "&Help"
        Me.mnuWelcome.Text = "&Welcome"
        '
        'dgvMods
        '
        Me.dgvMods.AllowUserToAddRows = False
        Me.dgvMods.AllowUserToDeleteRows = False
        Me.dgvMods.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colMod, Me.colType})
        Me.dgvMods.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMods.Name = "dgvMods"
        Me.dgvMods.RowHeadersVisible = False
        Me.dgvMods.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.colMod.HeaderText = "Mod"
        Me.colMod.Name = "colMod"
        Me.colMod.ReadOnly = True
        Me.colMod.Width = 250
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 60
        '
        'pnlDetails
        '
        Me.pnlDetails.Controls.Add(Me.lvImages)
        Me.pnlDetails.Controls.Add(Me.txtDetails)
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Width = 360
        Me.txtDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtDetails.Height = 180
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.ReadOnly = True
        Me.txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.lvImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvImages.Name = "lvImages"
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.dgvMods)
        Me.Controls.Add(Me.pnlDetails)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "FS15-ModmanagerPro"
        Me.MenuStrip1.ResumeLayout(False)
        CType(Me.dgvMods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents mnuSettings As ToolStripMenuItem
    Friend WithEvents mnuSavegames As ToolStripMenuItem
    Friend WithEvents mnuProfiles As ToolStripMenuItem
    Friend WithEvents mnuNewProfile As ToolStripMenuItem
    Friend WithEvents mnuActivate As ToolStripMenuItem
    Friend WithEvents mnuReset As ToolStripMenuItem
    Friend WithEvents mnuStartGame As ToolStripMenuItem
    Friend WithEvents mnuSearch As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lblActiveProfile As ToolStripStatusLabel
    Friend WithEvents mnuWelcome As ToolStripMenuItem
    Friend WithEvents dgvMods As DataGridView
    Friend WithEvents colMod As DataGridViewTextBoxColumn
    Friend WithEvents colType As DataGridViewTextBoxColumn
    Friend WithEvents pnlDetails As Panel
    Friend WithEvents txtDetails As TextBox
    Friend WithEvents lvImages As ListView
End Class
