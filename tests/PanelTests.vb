Imports BrainSchool
Imports Imaging

<Collection("Main window")>
Public Class PanelTests

    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Private Shared Function Field(ByVal owner As Object, ByVal name As String) As Object
        Return owner.GetType().GetField(name, Flags).GetValue(owner)
    End Function

    Private Shared Function Status(ByVal game As Form) As String
        Return game.Controls.OfType(Of Label)().First().Text
    End Function

    ''' <summary>
    ''' Answers each stage, the second one wrong, as the given action does, checking each mark,
    ''' until the game closes; then the main window shows the score.
    ''' </summary>
    Private Shared Sub PlayRound(ByVal form As frmBrainSchool, ByVal game As Form, ByVal answer As Action(Of Boolean))
        Dim stage As Integer = 1
        Do Until game.IsDisposed
            Dim asked As Integer = stage
            answer(stage <> 2)
            Assert.True(MainWindow.WaitFor(form, Function() game.IsDisposed OrElse AppState.RoundState.QuestionCount = asked))
            If Not game.IsDisposed Then Assert.StartsWith(If(stage <> 2, "Right!", "Wrong"), Status(game))
            stage += 1
        Loop
        Assert.True(MainWindow.ShowsResult(form, CStr(stage - 2)))
    End Sub

    <Fact>
    Public Sub BlocksCountsTheBlocksOnTheKeypadStageByStage()
        Dim form As frmBrainSchool = MainWindow.Open()
        Assert.True(MainWindow.Launch(form, "StartLevelByIndex", 3, GetType(frmBlocks)))
        Dim game As frmBlocks = frmBlocks.DefInstance
        Dim room As BlocksPanel = game.Controls.OfType(Of BlocksPanel)().Single()
        Dim keypad As Control = room.Controls.OfType(Of App.Tiles.TileGridControl)().Single()
        PlayRound(form, game, Sub(right)
                                  Dim count As Integer = CInt(Field(room, "mRoomBlockCount"))
                                  For Each key As Char In CStr(If(right, count, count + 1)) & "E"
                                      MainWindow.PressKey(keypad, key)
                                  Next
                              End Sub)
        Assert.Equal(15, AppState.RoundState.QuestionCount)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub ShapeMathsTakesTheTileThatCompletesTheSum()
        Dim form As frmBrainSchool = MainWindow.Open()
        ' A Blocks game played before leaves its target; Shape Maths has none.
        AppState.RoundState.BlocksTarget = 15
        Assert.True(MainWindow.Launch(form, "StartShapeMaths", 1, GetType(frmShapeMaths)))
        Assert.Equal(0, AppState.RoundState.BlocksTarget + AppState.RoundState.TrackTarget)
        Dim game As frmShapeMaths = frmShapeMaths.DefInstance
        Dim board As MathShapesPanel = game.Controls.OfType(Of MathShapesPanel)().Single()
        PlayRound(form, game, Sub(right)
                                  Dim question As MathShapesPanel.Question = CType(Field(board, "m_Question"), MathShapesPanel.Question)
                                  Dim columns As Integer = CInt(Field(board, "m_nButtonCountX"))
                                  Dim size As Integer = CInt(Field(board, "m_nShapeSize"))
                                  Dim rows As Integer = CInt(Field(board, "m_nButtonCountY"))
                                  Dim column As Integer = If(right, question.nValidButtonX, (question.nValidButtonX + 1) Mod columns)
                                  Dim left As Integer = CInt((board.Width - columns * size - (columns - 1) * 2) / 2)
                                  Dim top As Integer = CInt((board.Height - size - rows * size - (rows - 1) * 2) / 3) * 2 + size
                                  MainWindow.Click(board, left + column * (size + 2) + size \ 2, top + question.nValidButtonY * (size + 2) + size \ 2)
                              End Sub)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub PaperPuzzleTakesTheNetThatFoldsIntoTheSolid()
        Dim form As frmBrainSchool = MainWindow.Open()
        Assert.True(MainWindow.Launch(form, "StartPaperPuzzle", 1, GetType(frmPaperPuzzle)))
        Dim game As frmPaperPuzzle = frmPaperPuzzle.DefInstance
        Dim puzzle As PaperPuzzlePanel = game.Controls.OfType(Of PaperPuzzlePanel)().Single()
        PlayRound(form, game, Sub(right)
                                  puzzle.Refresh()
                                  Dim solution As PaperPuzzlePanel.Solution = CType(Field(puzzle, "m_SolCounter"), PaperPuzzlePanel.Solution)
                                  Dim net As Integer = If(right, solution.nValidFigure, (solution.nValidFigure + 1) Mod solution.count)
                                  Dim button As Rectangle = CType(CType(Field(puzzle, "m_ButtonRects"), ArrayList)(net), Rectangle)
                                  MainWindow.Click(puzzle, button.X + button.Width \ 2, button.Y + button.Height \ 2)
                              End Sub)
        form.Dispose()
    End Sub

    ''' <summary>
    ''' On a 3400-pixel panel every cube net's cell size lies between 256 and 511 pixels.
    ''' </summary>
    <Fact>
    Public Sub PaperPuzzleDrawsItsNetsAtTheSizeOfALargeButton()
        Using puzzle As New PaperPuzzlePanel()
            puzzle.Size = New Size(3400, 3400)
            puzzle.SetSolution(puzzle.Generate(PaperPuzzlePanel.FIGURE_CUBE, 2, True))
            Dim shot As Bitmap = MainWindow.Shot(puzzle)
            Dim button As Rectangle = CType(CType(Field(puzzle, "m_ButtonRects"), ArrayList)(0), Rectangle)
            Dim net As Integer = 0, all As Integer = 0
            For x As Integer = button.Left + 1 To button.Right - 2 Step 8
                For y As Integer = button.Top + 1 To button.Bottom - 2 Step 8
                    all += 1
                    If shot.GetPixel(x, y).ToArgb() <> Color.FromArgb(88, 231, 88).ToArgb() Then net += 1
                Next
            Next
            Assert.InRange(net / all, 0.1, 1)
        End Using
    End Sub

    <Fact>
    Public Sub ClassRegisterShowsTheWordsThenMarksTheTypedOnes()
        Dim form As frmBrainSchool = MainWindow.Open()
        Assert.True(MainWindow.Launch(form, "StartClassRegister", 1, GetType(frmClassRegister)))
        Dim game As frmClassRegister = frmClassRegister.DefInstance
        Dim register As WordMemoryPanel = game.Controls.OfType(Of WordMemoryPanel)().Single()
        Dim keypad As LetterGrid.LetterGridControl = register.Controls.OfType(Of LetterGrid.LetterGridControl)().Single()
        Dim words As ArrayList = CType(Field(register, "m_listWordsUsedInGame"), ArrayList)
        Assert.Equal(16, words.Count)
        Assert.All(words.Cast(Of String)(), Sub(word) Assert.InRange(word.Length, 3, 5))
        register.Refresh()
        Assert.False(keypad.Visible)
        game.Menu.MenuItems(0).PerformClick()
        Assert.True(MainWindow.WaitFor(form, Function() keypad.Visible))
        Dim type = Sub(word As String)
                       Dim width As Integer = keypad.Width \ 10
                       For Each letter As Char In word & "*"
                           Dim index As Integer = "QWERTYUIOPASDFGHJKLZXCVBNM<*".IndexOf(letter)
                           Dim row As Integer = If(index < 10, 0, If(index < 19, 1, 2))
                           Dim column As Integer = index - If(row = 0, 0, If(row = 1, 10, 19))
                           MainWindow.Click(keypad, column * width + If(row = 0, 0, width \ 2) + width \ 2, row * (keypad.Height \ 3) + 5)
                       Next
                   End Sub
        type(CStr(words(0)))
        Assert.Same(Field(register, "m_imgResultOK"), Field(register, "imgCurrentResult"))
        type("QQQ")
        Assert.Same(Field(register, "m_imgResultError"), Field(register, "imgCurrentResult"))
        game.Menu.MenuItems(0).PerformClick()
        Assert.True(MainWindow.WaitFor(form, Function() game.IsDisposed))
        Assert.Equal(16, AppState.RoundState.QuestionCount)
        Assert.True(MainWindow.ShowsResult(form, "1"))
        ' The best word count is kept, and the reports count the round's grade, the lowest.
        Assert.Equal("1", AppState.PupilRecords(1).Exercise08Score3(1))
        Assert.Equal(99 * AppState.PointValues.GrandMasterTime + AppState.PointValues.MasterTime, form.PupilTotal(1))
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Level 3 stage 1 asks for up to 54 blocks in a flat room, which can hold 49 at most.
    ''' </summary>
    <Fact>
    Public Sub BlocksFindsARoomForEveryCountItAsksFor()
        AppState.RoundState.Level = 3
        Using room As New BlocksPanel()
            Dim search As Task = Task.Run(Sub()
                                              For draw As Integer = 1 To 300
                                                  room.Generate(1)
                                              Next
                                          End Sub)
            Assert.True(search.Wait(20000))
        End Using
    End Sub

    <Fact>
    Public Sub ClassRegisterRefusesAGridItsWordsCannotFill()
        Using register As New WordMemoryPanel()
            register.SetWordCount(4, 4)
            For Each word As String In {"CAT", "DOG", "SUN", "HAT"}
                register.AddWord(word)
            Next
            Dim start As Task = Task.Run(Sub() register.StartGame(1))
            Assert.Throws(Of AggregateException)(Function() start.Wait(20000))
        End Using
    End Sub

End Class
