''' <summary>One test a job of ../shared/JOBS.md, with the rules that the job rests on.</summary>
Public Class JobTests

    <Fact>
    Public Sub StartOpensTheMainWindowWithItsMenusAndSavedBounds()
        ' Settings are written before RunningProgram starts, so the main window reads them while
        ' it opens. STATE "0" with X 70, Y 60, W 640 and H 480 must come back as Bounds (70, 60,
        ' 640, 480). Dispose deletes them again.
        SaveSetting("Kong Ming", "Main", "STATE", "0")
        SaveSetting("Kong Ming", "Main", "X", "70")
        SaveSetting("Kong Ming", "Main", "Y", "60")
        SaveSetting("Kong Ming", "Main", "W", "640")
        SaveSetting("Kong Ming", "Main", "H", "480")
        Using p As New RunningProgram()
            p.Ui(Sub()
                     Dim m = p.Main
                     Assert.Equal(New Rectangle(70, 60, 640, 480), m.Bounds)
                     ' Or is used instead of OrElse, so every menu is read, and any one enabled
                     ' menu fails the assert.
                     Assert.False(m.mnuSaveGame.Enabled Or m.mnuCloseGame.Enabled Or m.mnuBoard.Enabled Or m.mnuSolver.Enabled Or m.mnuUndo.Enabled)
                     Assert.True(m.mnuSound.Checked)
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub NewShowsTheEmptyCrossInsideBorder()
        Using p As New RunningProgram()
            p.Ui(Sub() p.Main.mnuNewGame.PerformClick())
            For i = 0 To 8
                For j = 0 To 8
                    ' A cell is a hole when it lies in rows and columns 1 to 7 and in rows or
                    ' columns 3 to 5. For example, (1, 1) is Border, (1, 3) is Empty and (0, 4) is
                    ' Border. Counted, that gives 33 holes.
                    Dim inCross = i > 0 And i < 8 And j > 0 And j < 8 And ((i > 2 And i < 6) Or (j > 2 And j < 6))
                    ' board is read from the test thread outside Ui. That is safe here because Ui
                    ' waits until the click has run.
                    Assert.Equal(If(inCross, BoardContent.Empty, BoardContent.Border), board(i, j))
                Next
            Next
            p.Ui(Sub() Assert.True(p.Main.mnuSaveGame.Enabled And p.Main.mnuCloseGame.Enabled And p.Main.mnuSolver.Enabled And Program.Forms.frmBoard.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub EditingPutsAndTakesPiecesOnTheHolesInsideTheWindow()
        Using p As New RunningProgram()
            p.Ui(Sub() p.Main.mnuNewGame.PerformClick())
            ' Holes are coded row * 10 + column in the order of Cells, which is the order Pieces
            ' uses, so the two arrays can be compared directly.
            Dim holes = (From rc In RunningProgram.Cells() Where board(rc \ 10, rc Mod 10) = BoardContent.Empty).ToArray()
            ' Size 0 keeps the window as it opened, and 380 resizes it. Both times pbBoard must
            ' stay inside the client area, and the clicks, scaled by RaiseMouse to pbBoard's
            ' width, must still land on every hole.
            For Each size In {0, 380}
                If size > 0 Then p.Ui(Sub() Program.Forms.frmBoard.Size = New Size(size, size))
                p.Ui(Sub() Assert.True(Program.Forms.frmBoard.ClientRectangle.Contains(Program.Forms.frmBoard.pbBoard.Bounds)))
                p.Click(MouseButtons.Left, holes)
                Assert.Equal(holes, RunningProgram.Pieces())
                p.Click(MouseButtons.Right, holes)
                Assert.Empty(RunningProgram.Pieces())
            Next
            ' 11 is the border corner at row 1, column 1, and 4 is row 0, outside the cross.
            ' Neither click may place a piece.
            p.Click(MouseButtons.Left, 11, 4)
            Assert.Equal(BoardContent.Border, board(1, 1))
            Assert.Empty(RunningProgram.Pieces())
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheFileThatOpenAndPlayReadBack()
        ' A fresh name in the temp folder keeps runs from reading each other's files.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".kmf")
        Using p As New RunningProgram()
            p.Ui(Sub() p.Main.mnuNewGame.PerformClick())
            p.Click(MouseButtons.Left, 13, 47)
            ' Save answers the "Save As" dialog with the path, then a second dialog titled
            ' "KongMing" with Enter alone.
            p.Answer(Sub() p.Main.mnuSaveGame.PerformClick(), "Save As", file, "KongMing", Nothing)
            Dim lines = IO.File.ReadAllLines(file)
            ' One line per cell of Cells, 7 * 7 = 49. Row 1 reads border, border, the piece at 13,
            ' two holes, border, border.
            Assert.Equal(49, lines.Length)
            Assert.Equal({"1", "1", "4", "2", "2", "1", "1"}, lines.Take(7))
            ' Index 3 * 7 + 6 = 27 is row 4, column 7, which is the piece at 47.
            Assert.Equal("4", lines(3 * 7 + 6))

            p.Ui(Sub() p.Main.mnuCloseGame.PerformClick())
            ' Edit loads the pieces, puts the path in the title and enables save and close. Open,
            ' used below, keeps save and close off but enables the solver.
            p.Answer(Sub() p.Main.mnuEditGame.PerformClick(), "Open", file)
            Assert.Equal({13, 47}, RunningProgram.Pieces())
            p.Ui(Sub()
                     Assert.Equal("Kong Ming - " & file, p.Main.Text)
                     Assert.True(p.Main.mnuSaveGame.Enabled And p.Main.mnuCloseGame.Enabled)
                 End Sub)

            p.Answer(Sub() p.Main.mnuOpenGame.PerformClick(), "Open", file)
            Assert.Equal({13, 47}, RunningProgram.Pieces())
            p.Ui(Sub() Assert.False(p.Main.mnuSaveGame.Enabled Or p.Main.mnuCloseGame.Enabled Or Not p.Main.mnuSolver.Enabled))
            ' While playing, a left click on the hole at 44 places nothing.
            p.Click(MouseButtons.Left, 44)
            Assert.Equal({13, 47}, RunningProgram.Pieces())
        End Using
    End Sub

    <Fact>
    Public Sub CloseStoresTheBoardAndTheSolverAndResetsTheMenus()
        Using p As New RunningProgram()
            p.Ui(Sub() p.Main.mnuNewGame.PerformClick())
            p.Ui(Sub() p.Main.mnuSolver.PerformClick())
            ' The forms are kept before closing, so the check below tests the instances that were
            ' open.
            Dim boardForm = p.Ui(Function() Program.Forms.frmBoard)
            Dim solverForm = p.Ui(Function() Program.Forms.frmSolver)
            p.Ui(Sub() boardForm.Location = New Point(20, 10))
            p.Ui(Sub() p.Main.mnuCloseGame.PerformClick())
            Assert.True(boardForm.IsDisposed And solverForm.IsDisposed)
            ' Close stores the board window's position and "True" for the open solver under the
            ' Board key.
            Assert.Equal({"20", "10", "True"}, {GetSetting("Kong Ming", "Board", "X"), GetSetting("Kong Ming", "Board", "Y"), GetSetting("Kong Ming", "Board", "frmSolver")})
            p.Ui(Sub()
                     Dim m = p.Main
                     Assert.False(m.mnuSaveGame.Enabled Or m.mnuCloseGame.Enabled Or m.mnuSolver.Enabled Or m.mnuUndo.Enabled)
                     Assert.Equal("Kong Ming", m.Text)
                 End Sub)

            ' The next new game reads those settings: the board opens at (20, 10) and the solver
            ' opens with it.
            p.Ui(Sub() p.Main.mnuNewGame.PerformClick())
            p.Ui(Sub()
                     Assert.Equal(New Point(20, 10), Program.Forms.frmBoard.Location)
                     Assert.True(Program.Forms.frmSolver.Visible)
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AJumpTakesTheJumpedPieceInEachDirectionAndAnyOtherDropPutsThePieceBack()
        Using p As New RunningProgram()
            ' Each drag jumps two cells over an occupied middle cell: 33 to 35 over 34, 35 to 55
            ' over 45, 55 to 53 over 54, and 53 to 33 over 43. Each jumped piece goes, which
            ' leaves 13 and 33. Every jump adds 49 entries to undoList.
            p.Play(13, 33, 34, 43, 45, 54)
            p.Drag(33, 35)
            p.Drag(35, 55)
            p.Drag(55, 53)
            p.Drag(53, 33)
            Assert.Equal({13, 33}, RunningProgram.Pieces())
            Assert.Equal(4 * 49, undoList.Count)
            p.Ui(Sub() Assert.True(p.Main.mnuUndo.Enabled))

            ' None of these drops is a jump. 13 to 15 and 33 to 31 cross empty cells, 11 is border
            ' and 13 is taken. The board and undoList stay as they were.
            p.Drag(13, 15)
            p.Drag(33, 31)
            p.Drag(13, 11)
            p.Drag(33, 13)
            Assert.Equal({13, 33}, RunningProgram.Pieces())
            Assert.Equal(4 * 49, undoList.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OnePieceLeftInTheCentreBlockWins()
        Using p As New RunningProgram()
            p.Play(13, 14)
            ' One piece left at 15, outside the centre block, shows no message.
            p.Drag(13, 15)
            Assert.Equal({15}, RunningProgram.Pieces())

            p.Play(42, 43)
            ' The last jump, 42 over 43 to 44, opens a modal message. It is raised inside Answer,
            ' which answers that dialog, because Ui would wait on it.
            p.Answer(Sub()
                         RunningProgram.RaiseMouse("MouseDown", MouseButtons.Left, 42)
                         RunningProgram.RaiseMouse("MouseUp", MouseButtons.Left, 44)
                     End Sub, "Congratulations", Nothing)
        End Using
    End Sub

    <Fact>
    Public Sub UndoRestoresTheBoardBeforeEachJump()
        Using p As New RunningProgram()
            p.Play(13, 33, 34, 45)
            p.Drag(33, 35)
            p.Drag(35, 55)
            ' Each undo restores the board from before one jump. After both jumps are undone, undo
            ' is disabled.
            p.Ui(Sub() p.Main.mnuUndo.PerformClick())
            Assert.Equal({13, 35, 45}, RunningProgram.Pieces())
            p.Ui(Sub() Assert.True(p.Main.mnuUndo.Enabled))
            p.Ui(Sub() p.Main.mnuUndo.PerformClick())
            Assert.Equal({13, 33, 34, 45}, RunningProgram.Pieces())
            p.Ui(Sub() Assert.False(p.Main.mnuUndo.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub SolverAnswersForTheBoardAndAgainWhenItChanges()
        Using p As New RunningProgram()
            p.Ui(Sub() p.Main.mnuNewGame.PerformClick())
            p.Click(MouseButtons.Left, 42, 43)
            p.Ui(Sub() p.Main.mnuSolver.PerformClick())
            ' With pieces at 42 and 43, the solver must show a solution of a single move.
            SolverShows(p, "Solution Found" & vbCrLf & vbCrLf & "b4->d4" & vbCrLf)
            ' Taking away 42 leaves one piece, which reads as solved. Adding 13 and 73 and taking
            ' away 43 leaves no solution.
            p.Click(MouseButtons.Right, 42)
            SolverShows(p, "Solved")
            p.Click(MouseButtons.Left, 13)
            p.Click(MouseButtons.Right, 43)
            p.Click(MouseButtons.Left, 73)
            SolverShows(p, "No solution")

            ' Hiding and showing the solver again keeps the place it was moved to.
            p.Ui(Sub() Program.Forms.frmSolver.Location = New Point(30, 40))
            p.Ui(Sub() p.Main.mnuSolver.PerformClick())
            p.Ui(Sub() p.Main.mnuSolver.PerformClick())
            p.Ui(Sub() Assert.Equal(New Point(30, 40), Program.Forms.frmSolver.Location))
        End Using
    End Sub

    Private Shared Sub SolverShows(p As RunningProgram, answer As String)
        ' The solver answers on its own time, so the text is polled up to 100 times at 100 ms
        ' each. The final assert shows the text actually found.
        For i = 1 To 100
            If p.Ui(Function() Program.Forms.frmSolver.txtSolution.Text).StartsWith(answer) Then Return
            Thread.Sleep(100)
        Next
        Assert.StartsWith(answer, p.Ui(Function() Program.Forms.frmSolver.txtSolution.Text))
    End Sub

    <Fact>
    Public Sub SoundTogglesTheCheckAndThePlaying()
        Using p As New RunningProgram()
            p.Ui(Sub() p.Main.mnuNewGame.PerformClick())
            p.Click(MouseButtons.Left, 44)
            ' The player reads the sound on a pool thread, where a fault ends the whole run.
            Thread.Sleep(1000)
            p.Ui(Sub() p.Main.mnuSound.PerformClick())
            ' isSounds is read directly, and the menu check is read through Ui. Or and And
            ' evaluate both.
            Assert.False(isSounds Or p.Ui(Function() p.Main.mnuSound.Checked))
            p.Ui(Sub() p.Main.mnuSound.PerformClick())
            Assert.True(isSounds And p.Ui(Function() p.Main.mnuSound.Checked))
        End Using
    End Sub

    <Fact>
    Public Sub HelpShowsItsMessage()
        Using p As New RunningProgram()
            p.Answer(Sub() p.Main.mnuHelp.PerformClick(), "Universal Helper", Nothing)
        End Using
    End Sub

    <Fact>
    Public Sub AboutAnimatesUntilItIsClosed()
        Using p As New RunningProgram()
            ' BeginInvoke is used because About is modal. closed completes only when PerformClick
            ' returns after the form has closed.
            Dim closed = p.Main.BeginInvoke(New Action(Sub() p.Main.mnuAbout.PerformClick()))
            ' With --sync, xdotool waits until a visible window with that exact title exists.
            Assert.NotNull(RunningProgram.Xdotool("search --sync --onlyvisible --name ""^About Kong Ming$"""))
            Dim about = p.Ui(Function() Program.Forms.frmAbout)
            Dim frame = p.Ui(Function() about.aboutBitmap)
            Thread.Sleep(300)
            Dim later = p.Ui(Function() about.aboutBitmap)
            ' The double-click is raised through the protected OnDoubleClick by reflection, and
            ' afterwards the form must have no border.
            p.Ui(Sub() GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(about.pbImage, {EventArgs.Empty}))
            Dim border = p.Ui(Function() about.FormBorderStyle)
            p.Ui(Sub() about.Close())
            Assert.True(closed.AsyncWaitHandle.WaitOne(10000))
            ' Two frames taken 300 ms apart must be different bitmaps, which shows the timer was
            ' animating.
            Assert.NotSame(frame, later)
            Assert.Equal(FormBorderStyle.None, border)
            Assert.False(about.tmrAboutTimer.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ExitStoresTheMainWindowAndEndsTheProgram()
        ' Windows of the programs that the other tests closed may stand until this process next
        ' talks to the display, so the child's window is the one that is new.
        Dim others = If(RunningProgram.Xdotool("search --onlyvisible --name ""^Kong Ming$"""), "").Split()
        ' The program runs as its own process under mono, so it starts, closes and writes settings
        ' as a user would.
        Using child = Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "KongMing.exe") & """")
            Dim window As String = Nothing
            For i = 1 To 100
                ' The window is polled up to 100 times at 200 ms each, until one appears that was
                ' not there before the start.
                window = If(RunningProgram.Xdotool("search --onlyvisible --name ""^Kong Ming$"""), "").Split().Except(others).FirstOrDefault()
                If window IsNot Nothing Then Exit For
                Thread.Sleep(200)
            Next
            ' alt+F4 must end the child within 20 s with exit code 0, having stored STATE 0, X 50
            ' and Y 50.
            RunningProgram.Xdotool("key --window " & window & " alt+F4")
            Assert.True(child.WaitForExit(20000))
            Assert.Equal(0, child.ExitCode)
        End Using
        Assert.Equal({"0", "50", "50"}, {GetSetting("Kong Ming", "Main", "STATE"), GetSetting("Kong Ming", "Main", "X"), GetSetting("Kong Ming", "Main", "Y")})
    End Sub

End Class
