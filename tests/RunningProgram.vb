Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as its start does, My.Application running frmMain, on a thread of its own.
''' My.Forms' default instances belong to that thread, so the tests reach them through Ui.
''' </summary>
Friend NotInheritable Class RunningProgram
    Implements IDisposable

    Friend Main As frmMain
    Private ReadOnly uiThread As Thread
    Private ReadOnly shown As New ManualResetEvent(False)

    Friend Sub New()
        uiThread = New Thread(Sub()
                                  Main = Program.Forms.frmMain
                                  AddHandler Main.Shown, Sub() shown.Set()
                                  Program.Application.Run(New String() {})
                              End Sub)
        uiThread.IsBackground = True
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
        Assert.True(shown.WaitOne(30000), "frmMain did not show")
    End Sub

    Friend Function Ui(Of T)(f As Func(Of T)) As T
        Dim result = Main.BeginInvoke(f)
        Assert.True(result.AsyncWaitHandle.WaitOne(10000), "the program did not answer")
        Return CType(Main.EndInvoke(result), T)
    End Function

    Friend Sub Ui(a As Action)
        Ui(Function()
               a()
               Return 0
           End Function)
    End Sub

    ''' <summary>
    ''' Runs a, which opens modal dialogs, and answers each dialog titled title as a user would:
    ''' types the text that follows its title, if any, and Enter. Returns when a has returned.
    ''' </summary>
    Friend Sub Answer(a As Action, ParamArray titlesAndTexts() As String)
        Dim done = Main.BeginInvoke(a)
        For i = 0 To titlesAndTexts.Length - 1 Step 2
            Assert.NotNull(Xdotool("search --sync --onlyvisible --name ""^" & titlesAndTexts(i) & "$"" windowfocus"))
            If titlesAndTexts(i + 1) IsNot Nothing Then Xdotool("type --delay 20 """ & titlesAndTexts(i + 1) & """")
            Xdotool("key Return")
        Next
        Assert.True(done.AsyncWaitHandle.WaitOne(10000), "a dialog is still open")
    End Sub

    ''' <summary>Runs xdotool with args; returns what it printed, or Nothing when it failed.</summary>
    Friend Shared Function Xdotool(args As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(15000) Then p.Kill() : Return Nothing
            Return If(p.ExitCode = 0, output.Result, Nothing)
        End Using
    End Function

    ''' <summary>Raises a mouse event on pbBoard over the centre of cell rc, row * 10 + column.</summary>
    Friend Shared Sub RaiseMouse(eventName As String, button As MouseButtons, rc As Integer)
        Dim pb = Program.Forms.frmBoard.pbBoard
        Dim x0 = pb.Width * 95 \ 1023, dX = pb.Width * 125 \ 1023
        Dim args As New MouseEventArgs(button, 1, x0 + dX * (rc Mod 10 - 1) + dX \ 2, x0 + dX * (rc \ 10 - 1) + dX \ 2, 0)
        GetType(Control).GetMethod("On" & eventName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pb, {args})
    End Sub

    Friend Sub Click(button As MouseButtons, ParamArray cells() As Integer)
        For Each rc In cells
            Ui(Sub() RaiseMouse("MouseClick", button, rc))
        Next
    End Sub

    Friend Sub Drag(fromRc As Integer, toRc As Integer)
        Ui(Sub()
               RaiseMouse("MouseDown", MouseButtons.Left, fromRc)
               RaiseMouse("MouseMove", MouseButtons.Left, toRc)
               RaiseMouse("MouseUp", MouseButtons.Left, toRc)
           End Sub)
    End Sub

    ''' <summary>Plays, through Game > Play, a .kmf file of the cross with pieces on pieceCells.</summary>
    Friend Sub Play(ParamArray pieceCells() As Integer)
        InitBoard()
        For Each rc In pieceCells
            board(rc \ 10, rc Mod 10) = BoardContent.Piece
        Next
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".kmf")
        IO.File.WriteAllLines(file, From rc In Cells() Select CStr(CInt(board(rc \ 10, rc Mod 10))))
        Answer(Sub() Main.mnuOpenGame.PerformClick(), "Open", file)
    End Sub

    ''' <summary>Cells of rows and columns 1 to 7 as row * 10 + column, row outer.</summary>
    Friend Shared Function Cells() As IEnumerable(Of Integer)
        Return From r In Enumerable.Range(1, 7), c In Enumerable.Range(1, 7) Select r * 10 + c
    End Function

    Friend Shared Function Pieces() As Integer()
        Return (From rc In Cells() Where board(rc \ 10, rc Mod 10) = BoardContent.Piece).ToArray()
    End Function

    Friend Sub Dispose() Implements IDisposable.Dispose
        For i = 1 To 10
            If Not uiThread.IsAlive Then Exit For
            Main.BeginInvoke(New Action(AddressOf Main.Close))
            If uiThread.Join(2000) Then Exit For
            ' A dialog that a failed test left open is closed, so that the program can close.
            Xdotool("key Escape")
        Next
        ' The next test starts from no settings, with no solver that opens with its board.
        If GetSetting("Kong Ming", "Main", "STATE") <> "" Then DeleteSetting("Kong Ming")
    End Sub
End Class
