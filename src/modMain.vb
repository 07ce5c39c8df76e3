''' <summary>
''' Holds the shared game state: the cell enumeration, the 9x9 board read by both the game and the
''' solver thread, and the sound data. initResources fills the sound arrays that playSound is later
''' given. InitBoard lays out an empty board.
''' </summary>
Module modMain

    Public Enum BoardContent
        Border = 1
        Empty = 2
        Piece = 4
    End Enum

    Public undoList As New ArrayList
    Private Const Max As Integer = 8
    ''' <summary>
    ''' Indexed 0 to Max on both axes, giving 9x9 cells, and InitBoard makes the outer ring border.
    ''' </summary>
    Public board(Max, Max) As BoardContent

    Public sndCloseWindow() As Byte
    Public sndPutPiece() As Byte
    Public sndGetPiece() As Byte
    Public sndIllegalMove() As Byte
    Public isSounds As Boolean = True
    Public sndWinGame() As Byte
    Public sndAboutMusic() As Byte

    ''' <summary>
    ''' Copies each embedded sound stream into its byte array so it can be replayed from memory.
    ''' </summary>
    Public Sub initResources()
        Dim Size As Long = My.Resources.closeWindow.Length
        ReDim sndCloseWindow(Size)
        My.Resources.closeWindow.Read(sndCloseWindow, 0, CInt(Size))

        Size = My.Resources.putPiece.Length
        ReDim sndPutPiece(Size)
        My.Resources.putPiece.Read(sndPutPiece, 0, CInt(Size))

        Size = My.Resources.getPiece.Length
        ReDim sndGetPiece(Size)
        My.Resources.getPiece.Read(sndGetPiece, 0, CInt(Size))

        Size = My.Resources.illegalMove.Length
        ReDim sndIllegalMove(Size)
        My.Resources.illegalMove.Read(sndIllegalMove, 0, CInt(Size))

        Size = My.Resources.winGame.Length
        ReDim sndWinGame(Size)
        My.Resources.winGame.Read(sndWinGame, 0, CInt(Size))

        Size = My.Resources.aboutMusic.Length
        ReDim sndAboutMusic(Size)
        My.Resources.aboutMusic.Read(sndAboutMusic, 0, CInt(Size))

    End Sub

    Public Sub playSound(ByRef snd() As Byte)
        ' Each call wraps the bytes in a new stream and plays them without blocking, and setting
        ' isSounds to False silences every sound.
        If isSounds Then My.Computer.Audio.Play(New IO.MemoryStream(snd), AudioPlayMode.Background)
    End Sub

    Public Sub InitBoard()

        For i As Integer = 0 To Max
            For j As Integer = 0 To Max
                ' Leaves a cross of 33 Empty cells: the 7x7 interior minus a 2x2 border block in
                ' each corner (indices 1-2 and 6-7).
                If i = 0 Or j = 0 Or i = Max Or j = Max Then
                    board(i, j) = BoardContent.Border
                ElseIf j < 3 And i < 3 Then
                    board(i, j) = BoardContent.Border
                ElseIf j > 5 And i < 3 Then
                    board(i, j) = BoardContent.Border
                ElseIf j < 3 And i > 5 Then
                    board(i, j) = BoardContent.Border
                ElseIf j > 5 And i > 5 Then
                    board(i, j) = BoardContent.Border
                Else
                    board(i, j) = BoardContent.Empty
                End If
            Next j
        Next i

    End Sub

End Module
