''' <summary>
''' Shows a peg board in a square picture box and lets the mouse change the shared board array. The
''' Enabled state of frmMain.mnuSaveGame picks the mode: while enabled, clicks place or remove
''' pieces; while disabled, MouseDown lifts a piece, MouseMove drags it and MouseUp accepts a jump
''' over a neighbour or puts the piece back. Hit tests and drawing share one grid scaled by
''' fractions of 1023 of the picture width, where board(x, y) holds row x and column y. Load
''' restores the window bounds and the solver window's visibility that FormClosed saves.
''' </summary>
Public Class frmBoard

    ''' <summary>
    ''' True only between a MouseDown that lifted a piece and the next MouseUp; it gates dragging
    ''' and the drawing of the floating piece.
    ''' </summary>
    Private isMouseDown As Boolean = False
    ''' <summary>
    ''' Column (pickX) and row (pickY) of the lifted piece; after a legal jump they hold the landing
    ''' cell, which is where MouseUp places the piece.
    ''' </summary>
    Private pickX, pickY As Integer
    Private mousePoint As Point
    ''' <summary>
    ''' Board snapshot taken on each MouseDown and appended to undoList only when the following
    ''' MouseUp makes a legal jump; only indices 1 to 7 are filled.
    ''' </summary>
    Private copyOfBoard(8, 8) As BoardContent

    Private Sub frmBoard_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'save board setting
        SaveSetting("Kong Ming", "Board", "X", Me.Left)
        SaveSetting("Kong Ming", "Board", "Y", Me.Top)
        SaveSetting("Kong Ming", "Board", "W", Me.Width)
        SaveSetting("Kong Ming", "Board", "H", Me.Height)

        'save solver setting
        SaveSetting("Kong Ming", "Board", "frmSolver", frmSolver.Visible)

        ' Closing the board turns off the menu items that need an open game.
        frmMain.mnuBoard.Checked = False
        frmMain.mnuSaveGame.Enabled = False
        frmMain.mnuCloseGame.Enabled = False
        frmMain.mnuSolver.Enabled = False
        playSound(sndCloseWindow)
        frmMain.Text = "Kong Ming"

        frmSolver.Close()

        frmMain.mnuUndo.Enabled = False
    End Sub

    Private Sub frmBoard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmMain.mnuBoard.Checked = True
        undoList.Clear()

        Dim x, y, w, h As Integer
        ' GetSetting returns text, which is converted to Integer; the width and height defaults
        ' are the form's current size, so a first run keeps the designed size.
        x = GetSetting("Kong Ming", "Board", "X", "270")
        y = GetSetting("Kong Ming", "Board", "Y", "0")
        w = GetSetting("Kong Ming", "Board", "W", Me.Width.ToString)
        h = GetSetting("Kong Ming", "Board", "H", Me.Height.ToString)
        Me.SetBounds(x, y, w, h)

        ' SaveSetting stored Visible as the text True or False.
        If GetSetting("Kong Ming", "Board", "frmSolver", "False") = "True" Then
            frmSolver.MdiParent = frmMain
            frmSolver.Show()
        End If
    End Sub

    Private Sub frmBoard_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Keeps the form inside frmMain, with 12 and 62 pixel margins; setting Left or Top raises
        ' Move again, but that pass finds nothing to change.
        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0
        If Me.Left + Me.Width + 12 > frmMain.Width Then Me.Left = frmMain.Width - (Me.Width + 12)
        If Me.Top + Me.Height + 62 > frmMain.Height Then Me.Top = frmMain.Height - (Me.Height + 62)
    End Sub

    Private Sub frmBoard_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim bW, bH, bS As Integer
        ' Makes the board square: the side is the smaller of width less 8 and height less 26, e.g.
        ' 500 by 400 gives min(492, 374) = 374 and a 382 by 400 form. Setting Width and Height
        ' raises Resize again, which computes the same size and stops.
        bW = Me.Width - 8
        bH = Me.Height - 26
        bS = IIf(bW < bH, bW, bH)
        pbBoard.Width = bS
        pbBoard.Height = bS
        Me.Width = bS + 8
        Me.Height = bS + 26
        pbBoard.Refresh()
    End Sub

    Private Sub pbBoard_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbBoard.MouseClick
        ' Clicks edit only while mnuSaveGame is enabled; the drag handlers use the opposite test,
        ' so each mouse action is handled by one path.
        If frmMain.mnuSaveGame.Enabled = False Then Exit Sub
        Dim X0, dX As Integer
        ' Grid origin and cell size; at a width of 1023, X0 is 95 and dX is 125, so column 1 spans
        ' 95 to 220 and column 7 spans 845 to 970. The Double results are rounded to Integer on
        ' assignment.
        X0 = pbBoard.Width * 95 / 1023
        dX = pbBoard.Width * 125 / 1023

        For x = 1 To 7
            For y = 1 To 7
                Dim x1, x2, y1, y2 As Integer
                x1 = X0 + dX * (y - 1)
                x2 = X0 + dX * (y)
                y1 = X0 + dX * (x - 1)
                y2 = X0 + dX * (x)
                ' Strict comparisons mean a click exactly on a cell edge hits no cell. Cells
                ' holding neither Empty nor Piece are left unchanged.
                If x1 < e.X And e.X < x2 And y1 < e.Y And e.Y < y2 Then
                    If board(x, y) = BoardContent.Empty And e.Button = MouseButtons.Left Then
                        board(x, y) = BoardContent.Piece
                        playSound(sndPutPiece)
                    ElseIf board(x, y) = BoardContent.Piece And e.Button = MouseButtons.Right Then
                        board(x, y) = BoardContent.Empty
                        playSound(sndGetPiece)
                    End If
                End If
            Next
        Next

        pbBoard.Refresh()
    End Sub

    Private Sub pbBoard_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbBoard.MouseDown
        If frmMain.mnuSaveGame.Enabled = True Then Exit Sub
        Dim X0, dX As Integer
        X0 = pbBoard.Width * 95 / 1023
        dX = pbBoard.Width * 125 / 1023

        'Save State to Undo List
        For x = 1 To 7
            ' The snapshot is taken before the lift, so an undo entry holds the position before
            ' the move.
            For y = 1 To 7
                copyOfBoard(x, y) = board(x, y)
            Next
        Next

        For x = 1 To 7
            For y = 1 To 7
                Dim x1, x2, y1, y2 As Integer
                x1 = X0 + dX * (y - 1)
                x2 = X0 + dX * (y)
                y1 = X0 + dX * (x - 1)
                y2 = X0 + dX * (x)
                If x1 < e.X And e.X < x2 And y1 < e.Y And e.Y < y2 Then
                    If board(x, y) = BoardContent.Piece And e.Button = MouseButtons.Left Then
                        ' The lifted piece leaves the board so Paint draws it only under the
                        ' cursor; y is the column and x the row.
                        board(x, y) = BoardContent.Empty
                        pickX = y
                        pickY = x
                        isMouseDown = True

                        mousePoint.X = e.X
                        mousePoint.Y = e.Y

                        playSound(sndGetPiece)
                    End If
                End If
            Next
        Next

        pbBoard.Refresh()
    End Sub

    Private Sub pbBoard_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbBoard.MouseMove
        If frmMain.mnuSaveGame.Enabled = True Then Exit Sub
        If isMouseDown = False Then Exit Sub

        ' Only the floating position changes here; the board stays as it is until MouseUp.
        mousePoint.X = e.X
        mousePoint.Y = e.Y

        pbBoard.Refresh()
    End Sub

    Private Sub pbBoard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbBoard.MouseUp
        If frmMain.mnuSaveGame.Enabled = True Then Exit Sub
        If isMouseDown = False Then Exit Sub
        'Check if you can drop here

        Dim X0, dX As Integer
        X0 = pbBoard.Width * 95 / 1023
        dX = pbBoard.Width * 125 / 1023

        ' 0 means no empty target was hit, 1 a legal jump, 2 an empty target that is not a jump;
        ' any nonzero value ends both loops.
        Dim removedCode As Integer = 0
        For x = 1 To 7
            For y = 1 To 7
                Dim x1, x2, y1, y2 As Integer
                x1 = X0 + dX * (y - 1)
                x2 = X0 + dX * (y)
                y1 = X0 + dX * (x - 1)
                y2 = X0 + dX * (x)
                If x1 < e.X And e.X < x2 And y1 < e.Y And e.Y < y2 Then
                    If board(x, y) = BoardContent.Empty And e.Button = MouseButtons.Left Then
                        'MOVE
                        If y = pickX AndAlso x = pickY - 2 AndAlso board(x + 1, y) = BoardContent.Piece Then
                            board(x + 1, y) = BoardContent.Empty
                            removedCode = 1
                            pickX = y
                            pickY = x
                        ElseIf y = pickX AndAlso x = pickY + 2 AndAlso board(x - 1, y) = BoardContent.Piece Then
                            board(x - 1, y) = BoardContent.Empty
                            removedCode = 1
                            pickX = y
                            pickY = x
                        ElseIf y = pickX - 2 AndAlso x = pickY AndAlso board(x, y + 1) = BoardContent.Piece Then
                            board(x, y + 1) = BoardContent.Empty
                            removedCode = 1
                            pickX = y
                            pickY = x
                        ElseIf y = pickX + 2 AndAlso x = pickY AndAlso board(x, y - 1) = BoardContent.Piece Then
                            board(x, y - 1) = BoardContent.Empty
                            removedCode = 1
                            pickX = y
                            pickY = x
                        Else
                            'ERROR
                            removedCode = 2
                        End If
                    End If
                End If
                If removedCode Then Exit For
            Next
            If removedCode Then Exit For
        Next

        ' Any other result, including a release outside the grid or with another button, counts as
        ' illegal and returns the piece.
        If removedCode = 1 Then
            playSound(sndPutPiece)
            'Save board
            For x = 1 To 7
                ' Each legal move appends 49 values in row-major order, so undoList grows by one
                ' block of 49 per move.
                For y = 1 To 7
                    undoList.Add(copyOfBoard(x, y))
                Next
            Next
            frmMain.mnuUndo.Enabled = True
        Else
            playSound(sndIllegalMove)
        End If
        ' Places the piece on the landing cell after a jump, or back where it was lifted
        ' otherwise.
        board(pickY, pickX) = BoardContent.Piece
        isMouseDown = False
        pbBoard.Refresh()

        'Check if you won
        Dim numPiece As Integer = 0
        ' removedCode is reused as a flag for a piece in rows and columns 3 to 5.
        removedCode = 0
        For x = 1 To 7
            For y = 1 To 7
                If board(x, y) = BoardContent.Piece Then
                    numPiece += 1
                    If 2 < y And y < 6 And 2 < x And x < 6 Then
                        removedCode = 1
                    End If
                End If
            Next
        Next
        'End Game
        If numPiece = 1 And removedCode = 1 Then
            ' A win needs exactly one piece left, inside that central 3 by 3 block: a lone piece
            ' at row 4 column 4 wins, one at row 1 column 4 does not.
            playSound(sndWinGame)
            MsgBox("You Win!", MsgBoxStyle.OkOnly, "Congratulations")
        End If
    End Sub

    Private Sub pbBoard_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbBoard.Paint
        Dim g As Graphics = e.Graphics
        Dim r As New Rectangle(0, 0, pbBoard.Width, pbBoard.Height)
        Dim w, h As Integer
        ' A piece is 80/1023 of the picture wide, drawn from the same cell corners the hit tests
        ' use, so it covers the top-left part of each 125/1023 cell.
        w = pbBoard.Width * 80 / 1023
        h = pbBoard.Height * 80 / 1023
        Dim piece As Bitmap = My.Resources.KongMingPiece
        ' White in the clone becomes transparent so the board shows around the piece; both bitmaps
        ' are disposed within this call.
        Dim p As Bitmap = piece.Clone
        piece.Dispose()
        p.MakeTransparent(Color.White)
        Dim boardImage As Bitmap = My.Resources.KongMingBoard
        g.DrawImage(boardImage, r)
        boardImage.Dispose()

        Dim dX, X0 As Integer
        X0 = pbBoard.Width * 95 / 1023
        dX = pbBoard.Width * 125 / 1023

        ' Loops over the whole 9 by 9 array, although the mouse handlers only change indices 1 to
        ' 7.
        For x = 0 To 8
            For y = 0 To 8
                If board(x, y) = BoardContent.Piece Then
                    g.DrawImage(p, X0 + dX * (y - 1), X0 + dX * (x - 1), w, h)
                End If
            Next
        Next

        If isMouseDown = True Then
            ' The dragged piece is centred on the cursor using integer halves of its size.
            g.DrawImage(p, mousePoint.X - w \ 2, mousePoint.Y - h \ 2, w, h)
        End If
        p.Dispose()
    End Sub

End Class
