Imports BrainSchool
Imports Imaging

<Collection("Main window")>
Public Class KakuroTests

    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Private Shared Function Field(Of T)(ByVal game As frmKakuro, ByVal name As String) As T
        Return CType(GetType(frmKakuro).GetField(name, Flags).GetValue(game), T)
    End Function

    Private Shared Function Run(ByVal game As frmKakuro, ByVal name As String, ParamArray ByVal arguments() As Object) As Object
        Return GetType(frmKakuro).GetMethod(name, Flags).Invoke(game, arguments)
    End Function

    ''' <summary>
    ''' Taps the cell (column, row) of the large board, then moves the mouse to the digit on the
    ''' keypad, which stays where it is, and taps it.
    ''' </summary>
    Private Shared Sub Enter(ByVal game As frmKakuro, ByVal col As Integer, ByVal row As Integer, ByVal digit As Integer)
        MainWindow.Click(game.picKakuroGrid, (col - 1) * 53 + 26, (row - 1) * 53 + 26)
        Assert.True(game.picNewKeypad.Visible)
        Dim keypad As Point = game.picNewKeypad.Location
        Dim x As Integer = 40 * ((digit - 1) Mod 3) + 20
        Dim y As Integer = 40 * ((digit - 1) \ 3) + 20
        GetType(Control).GetMethod("OnMouseMove", Flags).Invoke(game.picNewKeypad, {New MouseEventArgs(MouseButtons.None, 0, x, y, 0)})
        Assert.Equal(keypad, game.picNewKeypad.Location)
        MainWindow.Click(game.picNewKeypad, x, y)
    End Sub

    Private Shared Function WhiteCells(ByVal game As frmKakuro) As List(Of Point)
        Dim flags As Byte(,) = Field(Of Byte(,))(game, "blockedCells")
        Return Enumerable.Range(0, 81).Select(Function(a) New Point(a Mod 9 + 1, a \ 9 + 1)).Where(Function(p) flags(p.X, p.Y) = 0).ToList()
    End Function

    <Fact>
    Public Sub SolvingThePuzzleFinishesItAndItsTimeReachesTheMainWindow()
        Dim form As frmBrainSchool = MainWindow.Open()
        Assert.True(MainWindow.Launch(form, "StartKakuro", 1, GetType(frmKakuro)))
        Dim game As frmKakuro = frmKakuro.DefInstance
        Dim solution As Byte(,) = Field(Of Byte(,))(game, "solutionGrid")
        Dim totals As frmKakuro.Tot(,) = Field(Of frmKakuro.Tot(,))(game, "clueTotals")
        Dim whites As List(Of Point) = WhiteCells(game)
        Assert.Equal(16, whites.Count)
        Assert.Equal(2 * whites.Sum(Function(p) CInt(solution(p.X, p.Y))), Enumerable.Range(0, 100).Sum(Function(a) totals(a Mod 10, a \ 10).Across + totals(a Mod 10, a \ 10).Down))
        For Each cell As Point In whites
            If cell = whites.Last() Then
                Enter(game, cell.X, cell.Y, solution(cell.X, cell.Y) Mod 9 + 1)
                Assert.False(game.IsDisposed Or AppState.RoundState.Completed)
            End If
            Enter(game, cell.X, cell.Y, solution(cell.X, cell.Y))
        Next
        Assert.True(AppState.RoundState.Completed)
        Assert.Contains(AppState.WinSound, AppState.LeftSpeaker.Played)
        game.Close()
        Assert.True(MainWindow.ShowsTime(form))
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Under every transform the white square lands in the lower right corner, no run repeats a
    ''' digit, each clue holds the sum of its runs, and a tap on a clue tells its total; once the
    ''' game is finished, a tap only says so.
    ''' </summary>
    <Fact>
    Public Sub EachTransformKeepsTheRunsAndTheirClueTotals()
        Dim form As frmBrainSchool = MainWindow.Open()
        Assert.True(MainWindow.Launch(form, "StartKakuro", 3, GetType(frmKakuro)))
        Dim game As frmKakuro = frmKakuro.DefInstance
        For transform As Integer = 1 To 5
            GetType(frmKakuro).GetField("patternText", Flags).SetValue(game, Run(game, "KakuroPattern", 3, transform * 7))
            GetType(frmKakuro).GetField("drawnTransform", Flags).SetValue(game, transform)
            Run(game, "LoadPuzzle")
            Dim solution As Byte(,) = Field(Of Byte(,))(game, "solutionGrid")
            Dim totals As frmKakuro.Tot(,) = Field(Of frmKakuro.Tot(,))(game, "clueTotals")
            Dim whites As List(Of Point) = WhiteCells(game)
            Assert.Equal(36, whites.Count)
            Assert.All(whites, Sub(p) Assert.True(p.X >= 4 And p.Y >= 4))
            For line As Integer = 4 To 9
                Dim across = Enumerable.Range(4, 6).Select(Function(i) CInt(solution(i, line))).ToList()
                Dim down = Enumerable.Range(4, 6).Select(Function(i) CInt(solution(line, i))).ToList()
                Assert.Equal(6, across.Distinct().Count())
                Assert.Equal(6, down.Distinct().Count())
                Assert.Equal(across.Sum(), totals(3, line).Across)
                Assert.Equal(down.Sum(), totals(line, 3).Down)
            Next
        Next
        MainWindow.Click(game.picKakuroGrid, 2 * 53 + 40, 5 * 53 + 10)
        Assert.StartsWith(Field(Of frmKakuro.Tot(,))(game, "clueTotals")(3, 6).Across & " in 6 cells", game.Text)
        Field(Of ProgramFlags)(game, "gameFlags").GameFinishedKakuroComplete = True
        Assert.Equal(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"), MainWindow.MessageCaption(Sub() MainWindow.Click(game.picKakuroGrid, 6 * 53 + 26, 6 * 53 + 26)))
        game.Close()
        form.Dispose()
    End Sub

End Class
