Imports BrainSchool
Imports Imaging

<Collection("Main window")>
Public Class SudokuTests

    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Private Shared Function Field(Of T)(ByVal game As frmSuDoku, ByVal name As String) As T
        Return CType(GetType(frmSuDoku).GetField(name, Flags).GetValue(game), T)
    End Function

    Private Shared Function Board(ByVal game As frmSuDoku) As Integer(,)
        Return Field(Of Integer(,))(game, "cellValues")
    End Function

    Private Shared Function Run(ByVal game As frmSuDoku, ByVal name As String, ParamArray ByVal arguments() As Object) As Object
        Return GetType(frmSuDoku).GetMethod(name, Flags).Invoke(game, arguments)
    End Function

    ''' <summary>
    ''' Chooses the cell (x across, y down, 1 to 9) as a tap on the large grid does.
    ''' </summary>
    Private Shared Sub ChooseCell(ByVal game As frmSuDoku, ByVal x As Integer, ByVal y As Integer)
        Dim gap = Function(i As Integer) ((i - 1) \ 3) * 2
        MainWindow.Click(game.picSuDokuGrid, (x - 1) * 52 + gap(x) + 26, (y - 1) * 52 + gap(y) + 26)
    End Sub

    ''' <summary>
    ''' Presses a key of the large keypad: a digit 1 to 9, or "erase", "ok", "mode" or "colour1" to
    ''' "colour6".
    ''' </summary>
    Private Shared Sub Press(ByVal game As frmSuDoku, ByVal key As String)
        If IsNumeric(key) Then
            Dim n As Integer = CInt(key)
            MainWindow.Click(game.picNewKeypad, 40 * ((n - 1) Mod 3) + 20, 40 * ((n - 1) \ 3) + 20)
        ElseIf key = "erase" Then
            MainWindow.Click(game.picNewKeypad, 20, 140)
        ElseIf key = "ok" Then
            MainWindow.Click(game.picNewKeypad, 80, 140)
        ElseIf key = "mode" Then
            MainWindow.Click(game.picNewKeypad, 140, 140)
        Else
            MainWindow.Click(game.picNewKeypad, 140, 20 * CInt(key.Substring(6)) - 10)
        End If
    End Sub

    Private Shared Function Open(ByVal form As frmBrainSchool, ByVal level As Integer) As frmSuDoku
        Assert.True(MainWindow.Launch(form, "StartSuDoku", level, GetType(frmSuDoku)))
        Return frmSuDoku.DefInstance
    End Function

    Private Shared Function EmptyCells(ByVal game As frmSuDoku) As List(Of Point)
        Dim cells As New List(Of Point)
        For y As Integer = 1 To 9
            For x As Integer = 1 To 9
                If Board(game)(x, y) = 0 Then cells.Add(New Point(x, y))
            Next
        Next
        Return cells
    End Function

    Private Shared Function GivenCell(ByVal game As frmSuDoku) As Point
        Return Enumerable.Range(0, 81).Select(Function(a) New Point(a Mod 9 + 1, a \ 9 + 1)).First(Function(p) Field(Of Byte(,))(game, "givenCells")(p.X, p.Y) = 1)
    End Function

    <Fact>
    Public Sub SolvingThePuzzleEndsTheGameAndTheMainWindowShowsTheTime()
        Dim form As frmBrainSchool = MainWindow.Open()
        Dim game As frmSuDoku = Open(form, 1)
        Dim solution As Byte(,) = Field(Of Byte(,))(game, "solutionGrid")
        Dim empty As List(Of Point) = EmptyCells(game)
        Assert.Equal(36, empty.Count)
        ChooseCell(game, GivenCell(game).X, GivenCell(game).Y)
        Assert.False(game.picNewKeypad.Visible)
        For Each cell As Point In empty
            ChooseCell(game, cell.X, cell.Y)
            Assert.True(game.picNewKeypad.Visible)
            If cell = empty.Last() Then
                Press(game, CStr(solution(cell.X, cell.Y) Mod 9 + 1))
                Assert.False(game.timCompletedGame.Enabled)
                ChooseCell(game, cell.X, cell.Y)
            End If
            Press(game, CStr(solution(cell.X, cell.Y)))
            Assert.Equal(CInt(solution(cell.X, cell.Y)), Board(game)(cell.X, cell.Y))
        Next
        Assert.True(game.timCompletedGame.Enabled)
        Assert.Contains(AppState.WinSound, AppState.LeftSpeaker.Played)
        game.timCompletedGame.Interval = 1
        Assert.True(MainWindow.WaitFor(form, Function() game.IsDisposed))
        Assert.True(MainWindow.ShowsTime(form))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub EachLevelShowsItsGivensOfAValidSolution()
        Dim form As frmBrainSchool = MainWindow.Open()
        Dim game As frmSuDoku = Open(form, 5)
        For Each level As Integer In {5, 1}
            If level = 1 Then Run(game, "StartNewGame", 1)
            Dim givens As Byte(,) = Field(Of Byte(,))(game, "givenCells")
            Dim solution As Byte(,) = Field(Of Byte(,))(game, "solutionGrid")
            Dim count As Integer = 0
            For x As Integer = 1 To 9
                For y As Integer = 1 To 9
                    If givens(x, y) = 1 Then
                        count += 1
                        Assert.Equal(CInt(solution(x, y)), Board(game)(x, y))
                    Else
                        Assert.Equal(0, Board(game)(x, y))
                    End If
                    Board(game)(x, y) = solution(x, y)
                Next
            Next
            Assert.Equal(If(level = 1, 45, 25), count)
            Assert.True(CBool(Run(game, "IsRowOk", False)) And CBool(Run(game, "IsColumnOk", False)) And CBool(Run(game, "IsDigmaBlockOk", False)))
        Next
        game.Close()
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Each check fails only on its own kind of line: two cells of one row and box swapped break
    ''' only the columns, of one column and box only the rows, and a shifted Latin square only the
    ''' boxes. A board of sums 45 with a repeat is not finished.
    ''' </summary>
    <Fact>
    Public Sub TheBoardChecksFindTheLineThatBreaksTheRules()
        Dim form As frmBrainSchool = MainWindow.Open()
        Dim game As frmSuDoku = Open(form, 1)
        Dim solution As Byte(,) = Field(Of Byte(,))(game, "solutionGrid")
        Dim check = Function() New Boolean() {CBool(Run(game, "IsRowOk", False)), CBool(Run(game, "IsColumnOk", False)), CBool(Run(game, "IsDigmaBlockOk", False))}
        Dim fill = Sub(value As Func(Of Integer, Integer, Integer))
                       For x As Integer = 1 To 9
                           For y As Integer = 1 To 9
                               Board(game)(x, y) = value(x, y)
                           Next
                       Next
                   End Sub
        fill(Function(x, y) solution(If(y = 1 And x < 3, 3 - x, x), y))
        Assert.Equal({True, False, True}, check())
        fill(Function(x, y) solution(x, If(x = 1 And y < 3, 3 - y, y)))
        Assert.Equal({False, True, True}, check())
        fill(Function(x, y) (x + y) Mod 9 + 1)
        Assert.Equal({True, True, False}, check())
        Assert.True(CBool(Run(game, "IsSolved")))
        Run(game, "IsFinished")
        Assert.False(game.timCompletedGame.Enabled)
        game.Close()
        form.Dispose()
    End Sub

    <Fact>
    Public Sub PencilMarksEraseClearAndUndoStepBackToTheStart()
        Dim form As frmBrainSchool = MainWindow.Open()
        Dim game As frmSuDoku = Open(form, 1)
        Dim notes As Byte(,,) = Field(Of Byte(,,))(game, "candidateMarks")
        Dim start As Integer(,) = CType(Board(game).Clone(), Integer(,))
        Dim empty As List(Of Point) = EmptyCells(game)
        Dim first As Point = empty(0), second As Point = empty(1)

        ChooseCell(game, first.X, first.Y)
        Press(game, "mode")
        Press(game, "4")
        Press(game, "7")
        Assert.Equal({0, 0, 0, 1, 0, 0, 1}, Enumerable.Range(1, 7).Select(Function(d) CInt(notes(first.X, first.Y, d))).ToArray())
        Press(game, "erase")
        Assert.Equal(0, Enumerable.Range(1, 9).Sum(Function(d) notes(first.X, first.Y, d)))
        Press(game, "mode")

        Press(game, "colour3")
        Press(game, "5")
        Assert.Equal(5, Board(game)(first.X, first.Y))
        Assert.Equal(3, CInt(Field(Of Byte(,))(game, "cellColours")(first.X, first.Y)))
        ChooseCell(game, second.X, second.Y)
        Press(game, "6")
        Press(game, "erase")
        Assert.Equal(0, Board(game)(second.X, second.Y))

        Run(game, "mnuClearBoard_Click", Nothing, EventArgs.Empty)
        Assert.True(Enumerable.Range(0, 100).All(Function(a) Board(game)(a Mod 10, a \ 10) = 0))

        Dim undo = Sub(steps As Integer)
                       For stepBack As Integer = 1 To steps
                           game.mnuUndo.PerformClick()
                       Next
                   End Sub
        undo(1)
        Assert.Equal(5, Board(game)(first.X, first.Y))
        Assert.Equal(start(GivenCell(game).X, GivenCell(game).Y), Board(game)(GivenCell(game).X, GivenCell(game).Y))
        undo(1)
        Assert.Equal(6, Board(game)(second.X, second.Y))
        undo(2)
        Assert.Equal(start, Board(game))
        undo(1)
        Assert.Equal(2, notes(first.X, first.Y, 4) + notes(first.X, first.Y, 7))
        undo(2)
        Assert.Equal(0, Enumerable.Range(1, 9).Sum(Function(d) notes(first.X, first.Y, d)))
        Assert.Equal(StringDecoder.TextCodec.Decode("VQBuAGQAbwA="), MainWindow.MessageCaption(game.mnuUndo))
        game.Close()
        form.Dispose()
    End Sub

End Class
