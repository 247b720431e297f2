Imports BrainSchool
Imports Imaging

<Collection("Main window")>
Public Class GameTests

    ''' <summary>
    ''' For a new pupil, level 1 of each page-one game opens its form where the main window is.
    ''' </summary>
    <Fact>
    Public Sub LevelOneOfEachPageOneGameShowsItsLevelThenOpensItsForm()
        Dim form As frmBrainSchool = MainWindow.Open()
        Dim games() As Type = {GetType(frmMagicHats), GetType(frmHeaviest), GetType(frmSimpleSums), GetType(frmPlasticPuzzle), GetType(frmShapeMaths)}
        For row As Integer = 0 To 4
            Dim game As Type = games(row)
            MainWindow.ClickGame(form, row, 1)
            Assert.False(form.mnuMain.Enabled)
            Assert.True(MainWindow.WaitFor(form, Function() MainWindow.IsOpen(game)))
            Assert.Equal(1, AppState.RoundState.Level)
            Dim shown As Form = Application.OpenForms.Cast(Of Form)().First(Function(open) open.GetType() Is game)
            Assert.Equal(form.Location, shown.Location)
            shown.Close()
            form.Activate()
            Assert.True(MainWindow.WaitFor(form, Function() form.mnuMain.Enabled))
        Next
        form.Dispose()
    End Sub

    <Fact>
    Public Sub TheGateRefusesALockedLevelAndAnUnregisteredCopy()
        Dim form As frmBrainSchool = MainWindow.Open()
        ' Heaviest (page one, row two) starts with level 1 open; level 2 is locked.
        Assert.Equal("Locked", MainWindow.MessageCaption(Sub() MainWindow.ClickGame(form, 1, 2)))
        ' Above level 1 a page-one game needs a registered copy, once full marks have opened it.
        MainWindow.PlayHeaviest(form, 10)
        Assert.Equal("Unregistered", MainWindow.MessageCaption(Sub() MainWindow.ClickGame(form, 1, 2)))
        ' The games on the other pages need it at every level, level 1 included.
        form.mnuVarious.PerformClick()
        Assert.Equal("Unregistered", MainWindow.MessageCaption(Sub() MainWindow.ClickGame(form, 1, 1)))
        Assert.False(MainWindow.WaitFor(form, Function() MainWindow.IsOpen(GetType(frmBlocks))))
        Assert.True(form.mnuMain.Enabled)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub SimpleSumsMarksAWrongAnswerUncountedAndHandsItsScoreToTheMainWindow()
        Dim form As frmBrainSchool = MainWindow.Open()
        MainWindow.ClickGame(form, 2, 1)
        Assert.True(MainWindow.WaitFor(form, Function() MainWindow.IsOpen(GetType(frmSimpleSums))))
        Dim game As frmSimpleSums = frmSimpleSums.DefInstance
        ' Keypad art keys out its magenta.
        Dim keypad As App.Tiles.TileGridControl = game.Controls.OfType(Of App.Tiles.TileGridControl)().Single()
        Dim art As Bitmap = MainWindow.Magenta(keypad.Size)
        keypad.SetTileBitmaps(art, art)
        Assert.NotEqual(Color.Magenta.ToArgb(), MainWindow.Shot(keypad).GetPixel(5, 5).ToArgb())
        Dim total As Integer = MainWindow.AnswerSum(game, False)
        Assert.Contains(game.Controls.OfType(Of Label)(), Function(line) line.Text = "Wrong: it was " & total)
        Assert.Equal(0, AppState.RoundState.CorrectCount)
        Assert.Equal(1, AppState.RoundState.QuestionCount)
        For question As Integer = 2 To 10
            Assert.InRange(MainWindow.AnswerSum(game, True), 2, 20)
        Next
        Assert.True(game.IsDisposed)
        Assert.True(MainWindow.ShowsResult(form, "9"))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub TheStartSoundPlaysOnlyWhenSoundsAreOn()
        Dim form As frmBrainSchool = MainWindow.Open()
        form.mnuSoundsOn.PerformClick()
        MainWindow.ClickGame(form, 1, 1)
        Assert.DoesNotContain(AppState.StartSound, AppState.LeftSpeaker.Played)
        MainWindow.WaitFor(form, Function() MainWindow.IsOpen(GetType(frmHeaviest)))
        frmHeaviest.DefInstance.Close()
        form.Activate()
        MainWindow.WaitFor(form, Function() form.mnuMain.Enabled)
        form.mnuSoundsOn.PerformClick()
        MainWindow.ClickGame(form, 1, 1)
        Assert.Contains(AppState.StartSound, AppState.LeftSpeaker.Played)
        MainWindow.WaitFor(form, Function() MainWindow.IsOpen(GetType(frmHeaviest)))
        frmHeaviest.DefInstance.Close()
        form.Dispose()
    End Sub

    <Fact>
    Public Sub AFullScoreShowsTheScoreUnlocksTheNextLevelAndIsKept()
        Dim form As frmBrainSchool = MainWindow.Open()
        MainWindow.PlayHeaviest(form, 10)
        Assert.True(AppState.PupilRecords(1).Exercise02Completed(1))
        Assert.True(AppState.PupilRecords(1).Exercise02Unlocked(2))
        form = MainWindow.Restart(form)
        Assert.True(AppState.PupilRecords(1).Exercise02Unlocked(2))
        Assert.Equal("1", AppState.PupilRecords(1).Exercise02Score1(1))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub APartScoreUnlocksNothing()
        Dim form As frmBrainSchool = MainWindow.Open()
        MainWindow.PlayHeaviest(form, 7)
        Assert.False(AppState.PupilRecords(1).Exercise02Completed(1))
        Assert.False(AppState.PupilRecords(1).Exercise02Unlocked(2))
        form.Dispose()
    End Sub

End Class
