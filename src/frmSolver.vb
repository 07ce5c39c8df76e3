''' <summary>
''' Shows a solution for the current board, computed on a background thread so the window stays
''' responsive. Loading the form restores its saved position and starts solver. solver snapshots the
''' shared board and checks whether the position is already won or hopeless. Otherwise it runs the
''' recursive depth-first search in solve and turns the recorded jumps into solutionString. Each
''' result reaches the text box through BeginInvoke and showSolution. The thread then re-solves
''' whenever the shared board changes, until the form is hidden or closed; FormClosed then saves the
''' position and aborts the thread.
''' </summary>
Public Class frmSolver

    ''' <summary>
    ''' Filled by solve as the recursion unwinds, four entries per jump (target x, target y, source
    ''' x, source y), with the deepest jump first, so the opening move ends up at the end of the
    ''' list.
    ''' </summary>
    Dim solution As New ArrayList
    ''' <summary>
    ''' Written by the solver thread and read by showSolution on the UI thread.
    ''' </summary>
    Dim solutionString As String
    Dim thrdSolver As Threading.Thread
    Private Delegate Sub SolverDelegate()

    Private Sub frmSolver_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SaveSetting("Kong Ming", "Solver", "X", CStr(Me.Left))
        SaveSetting("Kong Ming", "Solver", "Y", CStr(Me.Top))
        ' Stops a search that may still be running so it does not outlive the form.
        If thrdSolver IsNot Nothing Then thrdSolver.Abort()
        playSound(sndCloseWindow)
    End Sub

    Private Sub frmSolver_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = CInt(GetSetting("Kong Ming", "Solver", "X", "0"))
        Me.Top = CInt(GetSetting("Kong Ming", "Solver", "Y", "0"))

        thrdSolver = New Threading.Thread(AddressOf solver)
        thrdSolver.Start()
    End Sub

    ''' <summary>
    ''' Backtracking search that returns True once the position reduces to a single piece in the
    ''' central 3x3 (indices 3 to 5 on both axes). Each legal jump is made, searched recursively and
    ''' undone if it leads nowhere. On success each level appends its own jump to solution on the
    ''' way back up.
    ''' </summary>
    Function solve(ByRef brd(,) As Integer) As Boolean

        Const SIZE = 8
        Dim pieceCount As Integer = 0
        Dim hasSolution As Boolean = False

        ' Each call works on its own copy, so a recursive call cannot disturb the caller's board
        ' even though it is passed ByRef.
        Dim board(SIZE, SIZE) As BoardContent
        For i As Integer = 0 To SIZE
            For j As Integer = 0 To SIZE
                board(i, j) = CType(brd(i, j), BoardContent)
                If board(i, j) = BoardContent.Piece Then
                    pieceCount += 1
                    ' A last piece at (4,4) counts as solved; one at (1,4) does not.
                    If 2 < j And j < SIZE - 2 And 2 < i And i < SIZE - 2 Then hasSolution = True
                End If
            Next j
        Next i

        If pieceCount = 1 And hasSolution Then
            Return True
        End If

        For x As Integer = 0 To SIZE
            For y As Integer = 0 To SIZE

                If board(x, y) = BoardContent.Piece Then

                    ' The piece at x jumps over x-1 onto an empty x-2, and x > 2 keeps the landing
                    ' index at 1 or more. The three blocks below mirror this for the other
                    ' directions.
                    If x > 2 AndAlso board(x - 1, y) = BoardContent.Piece AndAlso board(x - 2, y) = BoardContent.Empty Then
                        board(x, y) = BoardContent.Empty
                        board(x - 1, y) = BoardContent.Empty
                        board(x - 2, y) = BoardContent.Piece
                        If solve(board) Then
                            ' Target is stored before source, so a jump from (5,4) to (3,4) adds
                            ' 3, 4, 5, 4.
                            solution.Add(x - 2)
                            solution.Add(y)
                            solution.Add(x)
                            solution.Add(y)
                            Return True
                        Else
                            ' The board is restored before the next direction is tried, so every
                            ' attempt starts from the same position.
                            board(x, y) = BoardContent.Piece
                            board(x - 1, y) = BoardContent.Piece
                            board(x - 2, y) = BoardContent.Empty
                        End If
                    End If

                    If x < SIZE - 2 AndAlso board(x + 1, y) = BoardContent.Piece AndAlso board(x + 2, y) = BoardContent.Empty Then
                        board(x, y) = BoardContent.Empty
                        board(x + 1, y) = BoardContent.Empty
                        board(x + 2, y) = BoardContent.Piece
                        If solve(board) Then
                            solution.Add(x + 2)
                            solution.Add(y)
                            solution.Add(x)
                            solution.Add(y)
                            Return True
                        Else
                            board(x, y) = BoardContent.Piece
                            board(x + 1, y) = BoardContent.Piece
                            board(x + 2, y) = BoardContent.Empty
                        End If
                    End If

                    If y > 2 AndAlso board(x, y - 1) = BoardContent.Piece AndAlso board(x, y - 2) = BoardContent.Empty Then
                        board(x, y) = BoardContent.Empty
                        board(x, y - 1) = BoardContent.Empty
                        board(x, y - 2) = BoardContent.Piece
                        If solve(board) Then
                            solution.Add(x)
                            solution.Add(y - 2)
                            solution.Add(x)
                            solution.Add(y)
                            Return True
                        Else
                            board(x, y) = BoardContent.Piece
                            board(x, y - 1) = BoardContent.Piece
                            board(x, y - 2) = BoardContent.Empty
                        End If
                    End If

                    If y < SIZE - 2 AndAlso board(x, y + 1) = BoardContent.Piece AndAlso board(x, y + 2) = BoardContent.Empty Then
                        board(x, y) = BoardContent.Empty
                        board(x, y + 1) = BoardContent.Empty
                        board(x, y + 2) = BoardContent.Piece
                        If solve(board) Then
                            solution.Add(x)
                            solution.Add(y + 2)
                            solution.Add(x)
                            solution.Add(y)
                            Return True
                        Else
                            board(x, y) = BoardContent.Piece
                            board(x, y + 1) = BoardContent.Piece
                            board(x, y + 2) = BoardContent.Empty
                        End If
                    End If

                End If
            Next y

        Next x

        ' No jump from any piece leads to a win, so the caller backtracks.
        Return False

    End Function

    ''' <summary>
    ''' Runs on thrdSolver while the form is visible, and solverD carries each status update onto
    ''' the UI thread.
    ''' </summary>
    Private Sub solver()

        Dim solverD As New SolverDelegate(AddressOf showSolution)
        Const SIZE As Integer = 8

        ' Working snapshot, so moves the player makes during a search do not affect it.
        Dim sBoard(SIZE, SIZE) As BoardContent
        For i As Integer = 0 To SIZE
            For j As Integer = 0 To SIZE
                sBoard(i, j) = board(i, j)
            Next j
        Next i

        While Me.Visible

            Dim pieceCount As Integer = 0
            Dim hasSolution As Boolean = False
            ' Only the interior 1..7 is scanned because the outer ring is border.
            For i As Integer = 1 To SIZE - 1
                For j As Integer = 1 To SIZE - 1
                    If sBoard(i, j) = BoardContent.Piece Then
                        pieceCount += 1
                        If 2 < j And j < SIZE - 2 And 2 < i And i < SIZE - 2 Then hasSolution = True
                    End If
                Next j
            Next i

            If pieceCount = 1 And hasSolution Then
                solutionString = "Solved"
            ElseIf pieceCount < 2 Then
                solutionString = "No solution"
            Else

                Dim startTime As Date = Date.Now
                solutionString = "Solving ..." & vbCrLf & vbCrLf & "If solver will take more time then undone recent change and then reopen it."
                ' Shows the interim message before the search starts, since the search may run for
                ' a long time.
                Me.BeginInvoke(solverD)
                solution.Clear()
                If solve(sBoard) Then
                    solutionString = "Solution Found" & vbCrLf & vbCrLf
                    ' Reading backward yields moves in play order, and index mod 4 picks the field
                    ' within each group. For example, entries 3, 4, 5, 4 print as "d5->d3",
                    ' because Chr(96 + 4) turns the y value into "d".
                    For i As Integer = solution.Count - 1 To 0 Step -1
                        Select Case i Mod 4
                            Case 0
                                solutionString &= solution(i).ToString
                                If i <> 0 Then solutionString &= ", "
                            Case 1
                                solutionString &= Chr(96 + solution(i))
                            Case 2
                                solutionString &= solution(i).ToString & "->"
                            Case Else
                                solutionString &= Chr(96 + solution(i))
                        End Select
                    Next i
                Else
                    solutionString = "No solution"
                End If
                ' Elapsed time of the search, appended whatever its outcome.
                solutionString &= vbCrLf & "( " & (Date.Now - startTime).TotalSeconds.ToString & " seconds )"
            End If

            Me.BeginInvoke(solverD)

            ' Polls every 200 ms until the shared board differs from the snapshot or the form is
            ' hidden, then re-copies it and starts over.
            Dim sync As Boolean = True
            Do While sync AndAlso Me.Visible
                Threading.Thread.Sleep(200)
                For i As Integer = 0 To SIZE
                    For j As Integer = 0 To SIZE
                        If sBoard(i, j) <> board(i, j) Then sync = False
                    Next j
                Next i
            Loop

            For i As Integer = 0 To SIZE
                For j As Integer = 0 To SIZE
                    sBoard(i, j) = board(i, j)
                Next j
            Next i

        End While

    End Sub

    ''' <summary>
    ''' Runs on the UI thread via BeginInvoke, so it can set the text box safely from the solver's
    ''' results.
    ''' </summary>
    Private Sub showSolution()
        txtSolution.Text = solutionString
    End Sub

End Class
