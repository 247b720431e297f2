Imports BrainSchool
Imports Imaging

<Collection("Main window")>
Public Class ReportTests

    <Fact>
    Public Sub EachProgressItemShowsTheCurrentPupilsProgress()
        Dim form As frmBrainSchool = MainWindow.Open()
        AppState.PupilRecords(1).Exercise07Completed(1) = True
        form.mnuProgressYear2.PerformClick()
        Assert.Equal(1, form.LevelsCompleted(2))
        Assert.Equal(0, form.LevelsCompleted(1))
        For Each item As MenuItem In {form.mnuProgressYear1, form.mnuProgressYear3, form.mnuProgressYear4, form.mnuProgressOverall}
            form.mnuVarious.PerformClick()
            Dim before As Image = CType(form.picGameDisplay.Image.Clone(), Image)
            item.PerformClick()
            Assert.NotEqual(Pixels(before), Pixels(form.picGameDisplay.Image))
        Next
        form.Dispose()
    End Sub

    <Fact>
    Public Sub TheGradeTotalCountsEachGradeAtItsPointsAndTheTimeBonus()
        Dim form As frmBrainSchool = MainWindow.Open()
        ' Every level unplayed: a hundred levels at the lowest points.
        Assert.Equal(100 * AppState.PointValues.GrandMasterTime, form.PupilTotal(1))
        ' The best grade at one level moves it to the top row, and a grade is kept only when it is better.
        form.RecordGrade(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA=="), 1, 0)
        form.RecordGrade(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA=="), 1, 3)
        Assert.Equal(99 * AppState.PointValues.GrandMasterTime + AppState.PointValues.BeginnerTime, form.PupilTotal(1))
        ' The time bonus of the sixth game counts each level, not the first five times.
        AppState.PupilRecords(1).eKow8BSl9B(2) = True
        AppState.PupilRecords(1).s5rwS1K4pH(2) = AppState.FifthGame.QuizLength(2) / 2
        Assert.Equal(99 * AppState.PointValues.GrandMasterTime + AppState.PointValues.BeginnerTime * 1.5, form.PupilTotal(1))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub TheClassReportsListTheTenPupilsAndTheViewsSwitch()
        Dim form As frmBrainSchool = MainWindow.Open()
        AppState.PupilRecords(4).Counter2Value = "9"
        Dim views As New System.Collections.Generic.List(Of String)
        For Each item As MenuItem In {form.mnuDisplayClassTopScores, form.mnuDisplayClassTopExamResults, form.mnuByGrade, form.mnuByLevel}
            item.PerformClick()
            views.Add(Pixels(form.picGameDisplay.Image))
        Next
        Assert.Equal(4, views.Distinct().Count())
        Assert.Equal(9, form.PupilExamTotal(4))
        form.Dispose()
    End Sub

    Private Shared Function Pixels(ByVal picture As Image) As String
        Dim stream As New System.IO.MemoryStream()
        picture.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
        Return Convert.ToBase64String(stream.ToArray())
    End Function

End Class
