Imports BrainSchool
Imports Imaging

<Collection("Main window")>
Public Class PatternTests

    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Private Shared Function Pattern(ByVal game As frmNumberPatterns, ByVal pos As Integer, ByVal part As String) As String
        Dim entry As Object = CType(GetType(frmNumberPatterns).GetField("roundPatterns", Flags).GetValue(game), Array).GetValue(pos)
        Return CStr(entry.GetType().GetField(part).GetValue(entry))
    End Function

    Private Shared Function Keypad(ByVal game As frmNumberPatterns) As Control
        Return game.Controls.OfType(Of App.Tiles.TileGridControl)().Single()
    End Function

    Private Shared Function Shown(ByVal game As frmNumberPatterns) As String()
        Return game.Controls.OfType(Of Label)().Select(Function(line) line.Text).ToArray()
    End Function

    <Fact>
    Public Sub ARoundMarksEachAnswerAndHandsItsScoreToTheMainWindow()
        Dim form As frmBrainSchool = MainWindow.Open()
        Assert.True(MainWindow.Launch(form, "StartNumberPatterns", 5, GetType(frmNumberPatterns)))
        Dim game As frmNumberPatterns = frmNumberPatterns.DefInstance
        Assert.Contains(Pattern(game, 0, "patternquestion") & "?", Shown(game))
        Assert.Equal(5, Pattern(game, 0, "patternquestion").Split(","c).Length)
        MainWindow.Answer(game, Pattern(game, 0, "patternanswer"))
        Assert.Contains("Right!", Shown(game))
        Assert.Contains(Pattern(game, 1, "patternquestion") & "?", Shown(game))
        MainWindow.PressKey(Keypad(game), "9"c)
        MainWindow.PressKey(Keypad(game), "C"c)
        MainWindow.Answer(game, Pattern(game, 1, "patternanswer") & "0")
        Assert.Contains("Wrong: it was " & Pattern(game, 1, "patternanswer"), Shown(game))
        For pos As Integer = 2 To 9
            MainWindow.Answer(game, Pattern(game, pos, "patternanswer"))
        Next
        Assert.True(game.IsDisposed)
        Assert.Equal(10, AppState.RoundState.QuestionCount)
        Assert.True(MainWindow.ShowsResult(form, "9"))
        Assert.Equal("5", AppState.PupilRecords(1).Exercise14Score1(5))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub TheYearThreeExamAsksLevelThreePatternsUnderItsClock()
        Dim form As frmBrainSchool = MainWindow.Open()
        form.mnuYear3Exam.PerformClick()
        form.timHighlightSelectedYear.Interval = 1
        Assert.True(MainWindow.WaitFor(form, Function() MainWindow.IsOpen(GetType(frmNumberPatterns))))
        Assert.Equal(180, GameState.Exam.ExamTimeLeft)
        Dim game As frmNumberPatterns = frmNumberPatterns.DefInstance
        Assert.Equal(5, Pattern(game, 0, "patternquestion").Split(","c).Length)
        MainWindow.Answer(game, Pattern(game, 0, "patternanswer"))
        GameState.Exam.ExamTimeLeft = 1
        form.timDisplayTimeOut.Interval = 1
        form.timDisplayTimeOutForAMomentLonger.Interval = 1
        form.timExamMode.Interval = 1
        Assert.True(MainWindow.WaitFor(form, Function() form.mnuMain.Enabled))
        Assert.True(game.IsDisposed)
        Assert.Equal("1", AppState.PupilRecords(1).Counter3Value)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub AFirstFullScoreAtLevelFiveShowsTheFinalLevelMessage()
        Dim form As frmBrainSchool = MainWindow.Open()
        Assert.True(MainWindow.Launch(form, "StartNumberPatterns", 5, GetType(frmNumberPatterns)))
        Dim game As frmNumberPatterns = frmNumberPatterns.DefInstance
        For pos As Integer = 0 To 9
            MainWindow.Answer(game, Pattern(game, pos, "patternanswer"))
        Next
        form.timDisplayResultsForAMoment.Interval = 1
        form.timHideExpertMessage.Interval = 60000
        form.timHideProgressMessage.Interval = 60000
        form.Activate()
        Dim limit As Date = Now.AddSeconds(5)
        Do Until form.timHideExpertMessage.Enabled Or form.timHideProgressMessage.Enabled Or Now > limit
            Application.DoEvents()
        Loop
        Assert.True(form.timHideExpertMessage.Enabled)
        Assert.False(form.timHideProgressMessage.Enabled)
        Assert.True(AppState.PupilRecords(1).Exercise14Completed(5))
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Every branch of every level gives whole terms, three on level 1 and four above, and an answer
    ''' the keypad can type; a level outside 1 to 5 leaves the entry as it was.
    ''' </summary>
    <Fact>
    Public Sub EachLevelMakesPatternsTheKeypadCanAnswer()
        Using game As New frmNumberPatterns()
            Dim generate As Reflection.MethodInfo = GetType(frmNumberPatterns).GetMethod("GenerateNumberPattern", Flags)
            For level As Integer = 1 To 5
                AppState.RoundState.Level = level
                For draw As Integer = 1 To 500
                    generate.Invoke(game, {0})
                    Dim terms() As String = Pattern(game, 0, "patternquestion").Split(New String() {", "}, StringSplitOptions.RemoveEmptyEntries)
                    Assert.Equal(If(level = 1, 3, 4), terms.Length)
                    Assert.All(terms, Sub(term) Assert.Matches("^-?[0-9]+$", term))
                    Assert.Matches("^[0-9]{1,5}$", Pattern(game, 0, "patternanswer"))
                Next
            Next
            Dim kept As String = Pattern(game, 0, "patternquestion")
            AppState.RoundState.Level = 6
            generate.Invoke(game, {0})
            Assert.Equal(kept, Pattern(game, 0, "patternquestion"))
        End Using
    End Sub

End Class
