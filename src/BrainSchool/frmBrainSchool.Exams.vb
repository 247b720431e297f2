Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region "Exams"
    Private Sub mnuYearExam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuYear1Exam.Click, mnuYear2Exam.Click, mnuYear3Exam.Click, mnuYear4Exam.Click
        GameState.Exam.Kind = CType(sender, MenuItem).Index + 1
        UpdateYearMenuChecks()
        mnuMain.Enabled = False
        DrawMenuPage()
        _graphics.Clear(Color.White)
        _graphics.DrawString("Year " & GameState.Exam.Kind & " exam", Imaging.AppState.BoldText16Font, _textBrush, 20, 40)
        picGameDisplay.Refresh()
        timHighlightSelectedYear.Enabled = True
    End Sub

    ''' <summary>
    ''' After the chosen year has shown for a moment, StartGame's exam case opens the exam's game.
    ''' </summary>
    Private Sub timHighlightSelectedYear_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timHighlightSelectedYear.Tick
        timHighlightSelectedYear.Enabled = False
        Imaging.AppState.RoundState.GameName = StringDecoder.TextCodec.Decode("RQB4AGEAbQA=")
        Imaging.AppState.RoundState.Level = 3
        PrepareTargets()
        Imaging.AppState.RoundState.Completed = False
        Imaging.AppState.RoundState.Aborted = False
        Imaging.AppState.RoundState.CorrectCount = 0
        Imaging.AppState.RoundState.QuestionCount = 0
        StartGame()
    End Sub

    Private Sub timExamMode_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timExamMode.Tick
        GameState.Exam.ExamTimeLeft -= 1
        If GameState.Exam.ExamTimeLeft <= 0 Then EndExam(True)
    End Sub

    ''' <summary>
    ''' Ends the exam when its time runs out or its game closes: the score is the game's count of
    ''' correct answers, recorded with the date in the pupil's records, and the game is closed.
    ''' </summary>
    Private Sub EndExam(ByVal timedOut As Boolean)
        timExamMode.Enabled = False
        GameState.Exam.Running = False
        GameState.Exam.Finished = Not timedOut
        GameState.Exam.Score = Imaging.AppState.RoundState.CorrectCount
        Dim record As ValueType = Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil)
        Dim history As Reflection.FieldInfo = record.GetType().GetField("Counter" & GameState.Exam.Kind & "Text")
        history.SetValue(record, history.GetValue(record) & String.Join(",", Today.Day, Today.Month, Today.Year, GameState.Exam.Score) & ",")
        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil) = CType(record, Imaging.AppState.PupilRecord)
        SaveRecords()
        For Each game As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If game IsNot Me Then game.Close()
        Next
        If timedOut Then
            timDisplayTimeOut.Enabled = True
        Else
            btAllDone_Click()
        End If
    End Sub

    Private Sub timDisplayTimeOut_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timDisplayTimeOut.Tick
        timDisplayTimeOut.Enabled = False
        _graphics.Clear(Color.White)
        _graphics.DrawString("Time is up!", Imaging.AppState.BoldText16Font, _textBrush, 20, 40)
        picGameDisplay.Image = _backBuffer
        picGameDisplay.Refresh()
        timDisplayTimeOutForAMomentLonger.Enabled = True
    End Sub

    Private Sub timDisplayTimeOutForAMomentLonger_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timDisplayTimeOutForAMomentLonger.Tick
        timDisplayTimeOutForAMomentLonger.Enabled = False
        btAllDone_Click()
    End Sub
#End Region

#Region "Class reports"
    ''' <summary>
    ''' A pupil's total as the grade report counts it: each grade's count times its points, and the
    ''' time bonus.
    ''' </summary>
    Friend Function PupilTotal(ByVal index As Integer) As Double
        Dim grades()() As Func(Of Object, Integer) = {
            New Func(Of Object, Integer)() {AddressOf CountMatchingSlotsAt5, AddressOf CountMatchingSlotsAt4, AddressOf CountMatchingSlotsAt3, AddressOf CountMatchingSlotsAt2, AddressOf CountMatchingSlotsAt1},
            New Func(Of Object, Integer)() {AddressOf CountMarksInSlot5, AddressOf CountMarksInSlot4, AddressOf CountMarksInSlot3, AddressOf CountMarksInSlot2, AddressOf CountMarksInSlot1},
            New Func(Of Object, Integer)() {AddressOf CountMatchesInPosition5, AddressOf CountMatchesAtIndex4, AddressOf CountMatchesInPosition3, AddressOf CountMatchesInPosition2, AddressOf CountMatchesInPosition1},
            New Func(Of Object, Integer)() {AddressOf CountMatchesInSlot5, AddressOf CountSlotFourMatches, AddressOf CountSlotThreeMatches, AddressOf CountSlotTwoMatches, AddressOf CountMatchesAtIndex1},
            New Func(Of Object, Integer)() {AddressOf CountSlotsAt5, AddressOf CountSlotsAt4, AddressOf CountSlotsAt3, AddressOf CountMatchesInSlot2, AddressOf CountMatchesInSlot1},
            New Func(Of Object, Integer)() {AddressOf CountSixthRowSlot5, AddressOf CountSixthRowSlot4, AddressOf CountMatchesAtIndex3, AddressOf CountMatchesAtIndex2, AddressOf CountMatchesAtIndex12}}
        Dim bounds As Imaging.AppState.PointValueSet = Imaging.AppState.PointValues
        Dim points() As Double = {bounds.BeginnerTime, bounds.IntermediateTime, bounds.AdvancedTime, bounds.ExpertTime, bounds.MasterTime, bounds.GrandMasterTime}
        For row As Integer = 0 To 5
            For Each count As Func(Of Object, Integer) In grades(row)
                PupilTotal += count(index) * points(row)
            Next
        Next
        PupilTotal += CalculateTotal(index)
    End Function

    ''' <summary>
    ''' A pupil's exam results: the best score of each year's exam added up.
    ''' </summary>
    Friend Function PupilExamTotal(ByVal index As Integer) As Double
        Dim record As Imaging.AppState.PupilRecord = Imaging.AppState.PupilRecords(index)
        Return Val(record.Counter1Value) + Val(record.Counter2Value) + Val(record.Counter3Value) + Val(record.Counter4Value)
    End Function

    Private Sub mnuDisplayClassTopScores_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisplayClassTopScores.Click
        ShowRanking("Top scores", AddressOf PupilTotal)
    End Sub

    Private Sub mnuDisplayClassTopExamResults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisplayClassTopExamResults.Click
        ShowRanking("Top exam results", AddressOf PupilExamTotal)
    End Sub

    ''' <summary>
    ''' Lists the ten pupils, best first, with their totals.
    ''' </summary>
    Private Sub ShowRanking(ByVal title As String, ByVal total As Func(Of Integer, Double))
        DrawMenuPage()
        _state.ShowScore = True
        _graphics.Clear(Color.White)
        _graphics.DrawString(title, Imaging.AppState.BoldText14Font, _textBrush, 10, 6)
        Dim pupils = Enumerable.Range(1, 10).OrderByDescending(Function(pupil) total(pupil)).ToArray()
        For place As Integer = 0 To 9
            _graphics.DrawString((place + 1) & ". " & Imaging.AppState.PupilRecords(pupils(place)).Caption & "   " & FormatScore(total(pupils(place))), Imaging.AppState.Text12Font, _textBrush, 10, 36 + place * 22)
        Next
        picGameDisplay.Image = _backBuffer
        picGameDisplay.Refresh()
    End Sub

    ''' <summary>
    ''' The current pupil's report, its rows by grade or by level.
    ''' </summary>
    Private Sub mnuReportView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuByGrade.Click, mnuByLevel.Click
        DrawMenuPage()
        _state.ShowScore = True
        _graphics.Clear(Color.White)
        If sender Is mnuByGrade Then DrawReport() Else DrawScores()
        picGameDisplay.Refresh()
    End Sub
#End Region

#Region "Graphs"
    Private _graph As ChartControls.TimelineControl

    Private Sub mnuGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuYear1Graph.Click, mnuYear2Graph.Click, mnuYear3Graph.Click, mnuFinalsGraph.Click
        ShowGraph(CType(sender, MenuItem).Text, CType(sender, MenuItem).Index + 1)
    End Sub

    Private Sub mnuGraphAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGraphAll.Click
        ShowGraph(mnuGraphAll.Text, 1, 2, 3, 4)
    End Sub

    ''' <summary>
    ''' Shows the current pupil's results in the given years' exams over time, a track for each.
    ''' </summary>
    Private Sub ShowGraph(ByVal title As String, ByVal ParamArray years() As Integer)
        DrawMenuPage()
        If _graph Is Nothing Then
            _graph = New ChartControls.TimelineControl()
            Controls.Add(_graph)
        End If
        Dim colours() As Color = {Color.Blue, Color.Red, Color.Green, Color.Orange}
        Dim record As Imaging.AppState.PupilRecord = Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil)
        Dim histories() As String = {record.Counter1Text, record.Counter2Text, record.Counter3Text, record.Counter4Text}
        _graph.SetButtonImages(_markerImages(1), _markerImages(2), _markerImages(3), _bonusImages(1))
        _graph.SetTrackCount(years.Length)
        For track As Integer = 0 To years.Length - 1
            _graph.SetTrackStyle(track, colours(years(track) - 1), 2)
            _graph.SetGridStyle(track, Color.LightGray, 5)
            _graph.LoadEntries(track, histories(years(track) - 1))
        Next
        _graph.Text = Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Caption & ": " & title
        _graph.SetSelectedDate(Date.MinValue)
        _graph.SetBounds(0, 0, ClientSize.Width, ClientSize.Height)
        _graph.Visible = True
        _graph.BringToFront()
    End Sub
#End Region

End Class
End Namespace
