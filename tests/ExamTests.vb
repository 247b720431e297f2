Imports BrainSchool
Imports Imaging

<Collection("Main window")>
Public Class ExamTests

    Private Shared Function StartYearOneExam(ByVal form As frmBrainSchool) As Boolean
        form.mnuYear1Exam.PerformClick()
        Assert.True(form.mnuYear1Exam.Checked)
        form.timHighlightSelectedYear.Interval = 1
        Return MainWindow.WaitFor(form, Function() MainWindow.IsOpen(GetType(frmSimpleSums)))
    End Function

    <Fact>
    Public Sub AYearOneExamTimesOutAndKeepsItsResult()
        Dim form As frmBrainSchool = MainWindow.Open()
        Assert.True(StartYearOneExam(form))
        Assert.Equal(120, GameState.Exam.ExamTimeLeft)
        Assert.True(form.timExamMode.Enabled)
        For question As Integer = 1 To 7
            MainWindow.AnswerSum(frmSimpleSums.DefInstance, True)
        Next
        GameState.Exam.ExamTimeLeft = 1
        form.timDisplayTimeOut.Interval = 1
        form.timDisplayTimeOutForAMomentLonger.Interval = 1
        form.timExamMode.Interval = 1
        Assert.True(MainWindow.WaitFor(form, Function() form.mnuMain.Enabled))
        Assert.False(MainWindow.IsOpen(GetType(frmSimpleSums)))
        Assert.Equal("7", AppState.PupilRecords(1).Counter1Value)
        Assert.Equal(String.Join(",", Today.Day, Today.Month, Today.Year, 7) & ",", AppState.PupilRecords(1).Counter1Text)
        form = MainWindow.Restart(form)
        Assert.Equal("7", AppState.PupilRecords(1).Counter1Value)
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Answers a Year 1 exam's ten sums, the given ones wrong, and sees the exam end before its time.
    ''' </summary>
    Private Shared Sub AnswerYearOneExam(ByVal form As frmBrainSchool, ByVal wrong As Func(Of Integer, Boolean))
        Assert.True(StartYearOneExam(form))
        Dim game As frmSimpleSums = frmSimpleSums.DefInstance
        Assert.Equal(3, AppState.RoundState.Level)
        For question As Integer = 1 To 10
            MainWindow.AnswerSum(game, Not wrong(question))
        Next
        Assert.True(game.IsDisposed)
        form.Activate()
        Assert.True(MainWindow.WaitFor(form, Function() form.mnuMain.Enabled And Not form.timExamMode.Enabled))
        Assert.InRange(GameState.Exam.ExamTimeLeft, 1, 120)
    End Sub

    <Fact>
    Public Sub AYearOneExamAnsweredToItsEndEndsThereAndKeepsOnlyABetterBest()
        Dim form As frmBrainSchool = MainWindow.Open()
        AnswerYearOneExam(form, Function(question) question = 4)
        Assert.Equal("9", AppState.PupilRecords(1).Counter1Value)
        Assert.EndsWith(",9,", AppState.PupilRecords(1).Counter1Text)
        AnswerYearOneExam(form, Function(question) True)
        Assert.Equal("9", AppState.PupilRecords(1).Counter1Value)
        Assert.EndsWith(",0,", AppState.PupilRecords(1).Counter1Text)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub AGraphShowsTheRecordedResultsAndItsButtonsChangeScaleAndPage()
        Dim form As frmBrainSchool = MainWindow.Open()
        AppState.PupilRecords(1).Counter1Text = "1,3,2026,4,20,3,2026,8,"
        form.mnuYear1Graph.PerformClick()
        Dim graph As ChartControls.TimelineControl = form.Controls.OfType(Of ChartControls.TimelineControl)().Single()
        Assert.True(graph.Visible)
        Assert.Equal(New Date(2026, 3, 1), graph.GetEarliestDate())
        Assert.Equal(New Date(2026, 3, 20), graph.GetLatestDate())
        Dim press = Sub(button As Integer)
                        Dim size As Integer = Math.Max(16, graph.Height \ 10)
                        Dim args As New MouseEventArgs(MouseButtons.Left, 1, 2 + button * (size + 2) + size \ 2, graph.Height - size \ 2, 0)
                        GetType(ChartControls.TimelineControl).GetMethod("TimelineControl_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(graph, {graph, args})
                    End Sub
        graph.Refresh()
        press(1)
        Assert.Equal(ChartControls.TimelineControl.TimeScale.Quarter, graph.GetScale())
        press(0)
        Assert.Equal(ChartControls.TimelineControl.TimeScale.Month, graph.GetScale())
        press(0)
        press(3)
        Assert.Equal(New Date(2026, 3, 8), graph.GetSelectedDate())
        press(2)
        Assert.Equal(New Date(2026, 3, 1), graph.GetSelectedDate())
        ' A quarter back is three months.
        graph.SetScale(ChartControls.TimelineControl.TimeScale.Quarter)
        graph.SetSelectedDate(New Date(2026, 3, 20))
        press(2)
        Assert.Equal(New Date(2025, 12, 20), graph.GetSelectedDate())
        form.mnuVarious.PerformClick()
        Assert.False(graph.Visible)
        form.Dispose()
    End Sub

End Class
