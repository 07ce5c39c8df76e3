<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.TSMIgame = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenGame = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMIview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBoard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSolver = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSound = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMIeditor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewGame = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditGame = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveGame = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCloseGame = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMIhelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMIgame, Me.TSMIview, Me.TSMIeditor, Me.TSMIhelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(592, 24)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        '
        'TSMIgame
        '
        Me.TSMIgame.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenGame, Me.mnuUndo, Me.ToolStripSeparator1, Me.mnuExit})
        Me.TSMIgame.Name = "TSMIgame"
        Me.TSMIgame.Size = New System.Drawing.Size(46, 20)
        Me.TSMIgame.Text = "&Game"
        '
        'mnuOpenGame
        '
        Me.mnuOpenGame.Name = "mnuOpenGame"
        Me.mnuOpenGame.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuOpenGame.Size = New System.Drawing.Size(148, 22)
        Me.mnuOpenGame.Text = "&Play"
        '
        'mnuUndo
        '
        Me.mnuUndo.Name = "mnuUndo"
        Me.mnuUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuUndo.Size = New System.Drawing.Size(148, 22)
        Me.mnuUndo.Text = "&Undo"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(145, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuExit.Size = New System.Drawing.Size(148, 22)
        Me.mnuExit.Text = "&Exit"
        '
        'TSMIview
        '
        Me.TSMIview.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBoard, Me.mnuSolver, Me.mnuSound})
        Me.TSMIview.Name = "TSMIview"
        Me.TSMIview.Size = New System.Drawing.Size(56, 20)
        Me.TSMIview.Text = "&Options"
        '
        'mnuBoard
        '
        Me.mnuBoard.Name = "mnuBoard"
        Me.mnuBoard.Size = New System.Drawing.Size(155, 22)
        Me.mnuBoard.Text = "&Board"
        '
        'mnuSolver
        '
        Me.mnuSolver.Name = "mnuSolver"
        Me.mnuSolver.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuSolver.Size = New System.Drawing.Size(155, 22)
        Me.mnuSolver.Text = "&Solver"
        '
        'mnuSound
        '
        Me.mnuSound.Name = "mnuSound"
        Me.mnuSound.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnuSound.Size = New System.Drawing.Size(155, 22)
        Me.mnuSound.Text = "S&ound"
        '
        'TSMIeditor
        '
        Me.TSMIeditor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewGame, Me.mnuEditGame, Me.mnuSaveGame, Me.mnuCloseGame})
        Me.TSMIeditor.Name = "TSMIeditor"
        Me.TSMIeditor.Size = New System.Drawing.Size(47, 20)
        Me.TSMIeditor.Text = "&Editor"
        '
        'mnuNewGame
        '
        Me.mnuNewGame.Name = "mnuNewGame"
        Me.mnuNewGame.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuNewGame.Size = New System.Drawing.Size(130, 22)
        Me.mnuNewGame.Text = "&New"
        '
        'mnuEditGame
        '
        Me.mnuEditGame.Name = "mnuEditGame"
        Me.mnuEditGame.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuEditGame.Size = New System.Drawing.Size(130, 22)
        Me.mnuEditGame.Text = "&Open"
        '
        'mnuSaveGame
        '
        Me.mnuSaveGame.Name = "mnuSaveGame"
        Me.mnuSaveGame.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuSaveGame.Size = New System.Drawing.Size(130, 22)
        Me.mnuSaveGame.Text = "&Save"
        '
        'mnuCloseGame
        '
        Me.mnuCloseGame.Name = "mnuCloseGame"
        Me.mnuCloseGame.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuCloseGame.Size = New System.Drawing.Size(130, 22)
        Me.mnuCloseGame.Text = "&Close"
        '
        'TSMIhelp
        '
        Me.TSMIhelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp, Me.mnuAbout})
        Me.TSMIhelp.Name = "TSMIhelp"
        Me.TSMIhelp.Size = New System.Drawing.Size(40, 20)
        Me.TSMIhelp.Text = "&Help"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(114, 22)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(114, 22)
        Me.mnuAbout.Text = "&About"
        '
        'dlgSave
        '
        Me.dlgSave.Filter = "Kong Ming File|*.kmf"
        '
        'dlgOpen
        '
        Me.dlgOpen.Filter = "Kong Ming File|*.kmf"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 426)
        Me.Controls.Add(Me.mnuMain)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuMain
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Kong Ming"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents TSMIgame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMIhelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMIview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBoard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMIeditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuSolver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSound As System.Windows.Forms.ToolStripMenuItem
End Class
