Imports BrainSchool
Imports Imaging

<Collection("Main window")>
Public Class GameTests

    <Fact>
    Public Sub LevelOneOfEachPageOneGameShowsItsLevelThenOpensItsForm()
        Dim form As frmBrainSchool = MainWindow.Open()
        Dim games() As Type = {GetType(frmMagicHats), GetType(frmHeaviest), GetType(frmSimpleSums), GetType(frmPlasticPuzzle), GetType(frmShapeMaths)}
        For row As Integer = 0 To 4
            CType(AppState.LanguageTables(1).GetType().GetField("Exercise0" & (row + 1) & "Unlocked").GetValue(AppState.LanguageTables(1)), Boolean())(1) = True
            Dim game As Type = games(row)
            MainWindow.ClickGame(form, row, 1)
            Assert.False(form.mnuMain.Enabled)
            Assert.True(MainWindow.WaitFor(form, Function() MainWindow.IsOpen(game)))
            Assert.Equal(1, AppState.LayoutInfo.Level)
            Application.OpenForms.Cast(Of Form)().First(Function(open) open.GetType() Is game).Close()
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
        ' Above level 1 a page-one game needs a registered copy.
        AppState.LanguageTables(1).Exercise02Unlocked(2) = True
        Assert.Equal("Unregistered", MainWindow.MessageCaption(Sub() MainWindow.ClickGame(form, 1, 2)))
        ' The games on the other pages need it at every level.
        form.mnuVarious.PerformClick()
        AppState.LanguageTables(1).Exercise06Unlocked(1) = True
        Assert.Equal("Unregistered", MainWindow.MessageCaption(Sub() MainWindow.ClickGame(form, 0, 1)))
        Assert.False(MainWindow.WaitFor(form, Function() MainWindow.IsOpen(GetType(frmTTables))))
        Assert.True(form.mnuMain.Enabled)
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

    ''' <summary>
    ''' Starts Heaviest at level 1, lets it report the score out of 10 and close, and brings the main
    ''' window back to the front.
    ''' </summary>
    Private Shared Sub PlayHeaviest(ByVal form As frmBrainSchool, ByVal correct As Integer)
        MainWindow.ClickGame(form, 1, 1)
        Assert.True(MainWindow.WaitFor(form, Function() MainWindow.IsOpen(GetType(frmHeaviest))))
        AppState.LayoutInfo.CorrectCount = correct
        AppState.LayoutInfo.QuestionCount = 10
        AppState.LayoutInfo.SecondsTaken = 42
        AppState.LayoutInfo.Completed = True
        frmHeaviest.DefInstance.Close()
        Assert.True(MainWindow.ShowsResult(form, correct.ToString()))
        Assert.True(MainWindow.WaitFor(form, Function() form.mnuMain.Enabled))
    End Sub

    <Fact>
    Public Sub AFullScoreShowsTheScoreUnlocksTheNextLevelAndIsKept()
        Dim form As frmBrainSchool = MainWindow.Open()
        PlayHeaviest(form, 10)
        Assert.True(AppState.LanguageTables(1).Exercise02Completed(1))
        Assert.True(AppState.LanguageTables(1).Exercise02Unlocked(2))
        form = MainWindow.Restart(form)
        Assert.True(AppState.LanguageTables(1).Exercise02Unlocked(2))
        Assert.Equal("1", AppState.LanguageTables(1).Exercise02Score1(1))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub APartScoreUnlocksNothing()
        Dim form As frmBrainSchool = MainWindow.Open()
        PlayHeaviest(form, 7)
        Assert.False(AppState.LanguageTables(1).Exercise02Completed(1))
        Assert.False(AppState.LanguageTables(1).Exercise02Unlocked(2))
        form.Dispose()
    End Sub

End Class
