' Acts as the MDI parent window of the game. It shows the board and solver child forms, saves the
' shared 7-by-7 board to a text file and reads it back, restores earlier boards from the undo
' list, and keeps the window's position, size and maximized state in the application settings
' between runs. Each path that loads a board calls InitBoard before filling board, then shows
' frmBoard so the new contents are drawn. Game files hold 49 integer lines in row-major order, as
' written by the save handler.
Option Explicit On

Public Class frmMain

    Private Sub mnuBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBoard.Click
        ' The menu's check mark decides whether to show the board window or close it; closing also
        ' clears the check.
        If Not mnuBoard.Checked Then
            frmBoard.MdiParent = Me
            frmBoard.Show()
        Else
            frmBoard.Close()
            mnuBoard.Checked = False
        End If
    End Sub

    Private Sub mnuNewGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewGame.Click
        ' The board form is closed before InitBoard resets the shared state, then reattached to
        ' this window and shown, so it draws from fresh data.
        frmBoard.Close()
        Me.Text = "Kong Ming - New Game"
        Call InitBoard()
        frmBoard.MdiParent = Me
        frmBoard.Show()
        mnuSaveGame.Enabled = True
        mnuCloseGame.Enabled = True
        mnuSolver.Enabled = True
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.WindowState = FormWindowState.Maximized Then
            ' When the window is maximized, only STATE is written. The X, Y, W and H values from
            ' the last normal-size close stay stored and are used the next time the window is
            ' restored.
            SaveSetting("Kong Ming", "Main", "STATE", "1")
        Else
            SaveSetting("Kong Ming", "Main", "STATE", "0")
            SaveSetting("Kong Ming", "Main", "X", Me.Left)
            SaveSetting("Kong Ming", "Main", "Y", Me.Top)
            SaveSetting("Kong Ming", "Main", "W", Me.Width)
            SaveSetting("Kong Ming", "Main", "H", Me.Height)
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.kongmingIcon
        Call initResources()
        mnuSaveGame.Enabled = False
        mnuCloseGame.Enabled = False
        mnuBoard.Enabled = False
        mnuSolver.Enabled = False
        mnuUndo.Enabled = False
        mnuSound.Checked = True

        ' On a first run with no stored settings, the window is placed at 50,50 and keeps its
        ' designer size. A stored STATE of "1" then maximizes it over those bounds.
        Me.Left = GetSetting("Kong Ming", "Main", "X", 50)
        Me.Top = GetSetting("Kong Ming", "Main", "Y", 50)
        Me.Width = GetSetting("Kong Ming", "Main", "W", Me.Width)
        Me.Height = GetSetting("Kong Ming", "Main", "H", Me.Height)
        If GetSetting("Kong Ming", "Main", "STATE", "0") = "1" Then Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub mnuCloseGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseGame.Click
        frmBoard.Close()
    End Sub

    Private Sub mnuSaveGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveGame.Click
        If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim writer As System.IO.TextWriter = New System.IO.StreamWriter(dlgSave.FileName)
            Dim i As Integer, j As Integer
            For i = 1 To 7
                For j = 1 To 7
                    writer.WriteLine(CInt(board(i, j)))
                Next
            Next
            writer.Close()
            MsgBox("Game file saved.")
        End If
    End Sub

    Private Sub mnuEditGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditGame.Click
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frmBoard.Close()
            ' The title shows only the text after the last backslash, so "games\puzzle.txt"
            ' becomes "puzzle.txt".
            Me.Text = "Kong Ming - " & dlgOpen.FileName.Substring(dlgOpen.FileName.LastIndexOf("\") + 1)
            Call InitBoard()
            Using reader As System.IO.TextReader = New System.IO.StreamReader(dlgOpen.FileName)
                Dim i As Integer, j As Integer
                For i = 1 To 7
                    For j = 1 To 7
                        ' Each line must parse with CInt. The Using block disposes the reader even
                        ' if parsing throws.
                        board(i, j) = CInt(reader.ReadLine())
                    Next
                Next
            End Using

            frmBoard.MdiParent = Me
            frmBoard.Show()
            mnuSaveGame.Enabled = True
            mnuCloseGame.Enabled = True
            mnuSolver.Enabled = True
        End If
    End Sub

    Private Sub mnuOpenGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenGame.Click
        ' Browsing starts in the application's folder, while the edit handler keeps whatever
        ' folder the dialog last used.
        dlgOpen.InitialDirectory = My.Application.Info.DirectoryPath
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frmBoard.Close()
            Me.Text = "Kong Ming - " & dlgOpen.FileName.Substring(dlgOpen.FileName.LastIndexOf("\") + 1)
            Call InitBoard()
            Using reader As System.IO.TextReader = New System.IO.StreamReader(dlgOpen.FileName)
                Dim i As Integer, j As Integer
                For i = 1 To 7
                    For j = 1 To 7
                        board(i, j) = CInt(reader.ReadLine())
                    Next
                Next
            End Using

            frmBoard.MdiParent = Me
            frmBoard.Show()
            ' Unlike the new-game and edit paths, this one enables only the solver menu and leaves
            ' save and close as they were.
            mnuSolver.Enabled = True
        End If
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        If Me.WindowState = FormWindowState.Maximized Then
            SaveSetting("Kong Ming", "Main", "STATE", "1")
        Else
            SaveSetting("Kong Ming", "Main", "STATE", "0")
            SaveSetting("Kong Ming", "Main", "X", Me.Left)
            SaveSetting("Kong Ming", "Main", "Y", Me.Top)
            SaveSetting("Kong Ming", "Main", "W", Me.Width)
            SaveSetting("Kong Ming", "Main", "H", Me.Height)
        End If

        ' Settings are written first because Environment.Exit(0) ends the process right away.
        Call Environment.Exit(0)
    End Sub

    Private Sub mnuSolver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSolver.Click
        If Not mnuSolver.Checked Then
            frmSolver.MdiParent = Me
            frmSolver.Show()
            mnuSolver.Checked = True
        Else
            frmSolver.Close()
            mnuSolver.Checked = False
        End If
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        Dim x As Integer, y As Integer
        ' Each undo takes 49 entries from the end of undoList and fills cells from (7,7) back to
        ' (1,1). The board is restored correctly only if snapshots were appended in row-major
        ' order from (1,1) to (7,7), so that the last entry belongs to (7,7).
        For x = 7 To 1 Step -1
            For y = 7 To 1 Step -1
                board(x, y) = undoList(undoList.Count - 1)
                undoList.RemoveAt(undoList.Count - 1)
            Next y
        Next x
        If undoList.Count = 0 Then mnuUndo.Enabled = False
        Call playSound(sndGetPiece)
        ' The picture box is refreshed so the restored cells are repainted.
        frmBoard.pbBoard.Refresh()
    End Sub

    Private Sub mnuSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSound.Click
        mnuSound.Checked = Not mnuSound.Checked
        ' isSounds mirrors the check mark so other code can test it.
        isSounds = mnuSound.Checked
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        MsgBox("God helps them that help themselves.", MsgBoxStyle.Information, "Universal Helper")
    End Sub
End Class
