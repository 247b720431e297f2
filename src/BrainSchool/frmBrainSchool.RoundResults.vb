Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region "A game's result"
    ''' <summary>
    ''' Makes the six lines of the results screen; the older results code reaches the same lines under
    ''' its own names.
    ''' </summary>
    Private Sub CreateResultLines()
        _answeredLabel = New ResultLabel : _secondaryLabel = New ResultLabel : _correctLabel = New ResultLabel
        _percentLabel = New ResultLabel : _timeLabel = New ResultLabel : _secondsLabel = New ResultLabel
        resultLine1 = _answeredLabel : resultLine2 = _secondaryLabel : resultLine3 = _correctLabel
        resultLine4 = _percentLabel : resultLine5 = _timeLabel : resultLine6 = _secondsLabel
        For Each line As ResultLabel In ResultLines()
            line.SetBounds(20, 0, 300, 22)
            line.BackColor = Color.White
            line.Visible = False
            Controls.Add(line)
            line.BringToFront()
        Next
    End Sub

    Private Function ResultLines() As ResultLabel()
        Return New ResultLabel() {_answeredLabel, _secondaryLabel, _correctLabel, _percentLabel, _timeLabel, _secondsLabel}
    End Function

    ''' <summary>
    ''' When a game's form has closed, shows its result: a completed round is scored, unlocks and best
    ''' scores are kept and the records saved; an aborted one goes back to the menu page.
    ''' </summary>
    Private Function ShowRoundResult() As Boolean
        If Imaging.AppState.RoundState.GameName = "" Then Return False
        If Not (Imaging.AppState.RoundState.Completed Or Imaging.AppState.RoundState.Aborted) Then Return False
        Dim completed As Boolean = Imaging.AppState.RoundState.Completed
        Imaging.AppState.RoundState.Completed = False
        Imaging.AppState.RoundState.Aborted = False
        If Imaging.AppState.RoundState.IsTestMode Then
            EndExam(False)
            Return True
        End If
        If Imaging.AppState.RoundState.GameName = StringDecoder.TextCodec.Decode("RQB4AGEAbQA=") Then Return True
        If Not completed Then
            Imaging.AppState.RoundState.GameName = ""
            Return False
        End If
        If Imaging.AppState.RoundState.GameName = gszKakuro Or Imaging.AppState.RoundState.GameName = gszSuDoku Then
            ShowDetailedResults()
        Else
            ShowScoreSummary()
        End If
        Imaging.AppState.RoundState.GameName = ""
        SaveRecords()
        Return True
    End Function

    ''' <summary>
    ''' Keeps the pupil's best grade (0 the best, 4 the lowest) for the game at the level; the reports
    ''' count these grades.
    ''' </summary>
    Friend Sub RecordGrade(ByVal gameName As String, ByVal level As Integer, ByVal grade As Integer)
        Dim game As Integer = Array.IndexOf(New String() {gszMagicHat, gszHeaviest, gszSimpleSums, gszPlasticPuzzle, gszShapeMaths, gszTables, gszBlocks, gszClassRegister, gszTwins, gszPaperPuzzle, gszSchoolTrip, gszSchoolBus, gszSyllables, gszNumberPatterns, gszWordsworth, gszRomanHistory, gszMusicLessons, gszKakuro, gszSuDoku, gszMaze}, gameName) + 1
        If game = 0 Or level < 1 Or level > 5 Then Exit Sub
        Dim record As ValueType = Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil)
        Dim grades() As String = CType(record.GetType().GetField("Exercise" & game.ToString("00") & "Grade").GetValue(record), String())
        If Not IsNumeric(grades(level)) OrElse CInt(grades(level)) > grade Then grades(level) = CStr(grade)
    End Sub

    Private Sub PrepareResults()
        Imaging.AppState.RoundState.NewRecord = False
    End Sub

    ''' <summary>
    ''' Draws the mark of the round (0 is the best of eight) and its level behind the result lines.
    ''' </summary>
    Private Sub showProgressMark(ByVal mark As Integer, ByVal gameName As String, ByVal level As Integer)
        RecordGrade(gameName, level, Math.Min(mark, 4))
        _graphics.Clear(Color.White)
        _graphics.DrawString("Level " & level & ": mark " & (8 - mark) & " of 8", Imaging.AppState.BoldText12Font, _textBrush, 20, 20)
    End Sub

    ''' <summary>
    ''' Draws what the main window shows now: the results, a progress or expert message, or the menu page.
    ''' </summary>
    Private Sub timCRaster()
        For Each line As ResultLabel In ResultLines()
            If Not _state.ShowingResults Then line.Visible = False
        Next
        If _state.ShowingResults Then
            picGameDisplay.Image = _backBuffer
            picGameDisplay.Refresh()
        ElseIf thisExercise.ClassifiedAsExpert Or thisExercise.CashSetPointsReached Then
            _graphics.Clear(Color.White)
            Dim message As String = If(thisExercise.CashSetPointsReached, "All five levels done!", If(Imaging.AppState.RoundState.GameName = StringDecoder.TextCodec.Decode("RQB4AGEAbQA="), "Well done! The exam is finished.", "Well done! The next level is open."))
            _graphics.DrawString(message, Imaging.AppState.BoldText12Font, _textBrush, 20, 60)
            picGameDisplay.Image = _backBuffer
            picGameDisplay.Refresh()
        Else
            DrawMenuPage()
        End If
    End Sub

    Private Sub RefreshScreen()
        timCRaster()
    End Sub

    Private Sub RefreshMenu()
        DrawMenuPage()
    End Sub

    Private Sub displayMainChoices2()
        UpdateYearMenuChecks()
    End Sub

    Private Sub playButtonSound()
        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
    End Sub

    ''' <summary>
    ''' A new best has been kept: the record is cleared for the next round and the records saved.
    ''' </summary>
    Private Sub finishRound()
        Imaging.AppState.RoundState.NewRecord = False
        SaveRecords()
    End Sub

    ''' <summary>
    ''' Full marks in an exam's game: the exam is finished with that score.
    ''' </summary>
    Private Sub lookAtTheScore()
        GameState.Exam.Score = Imaging.AppState.RoundState.CorrectCount
        GameState.Exam.Finished = True
    End Sub

    Private Function PassedExam() As Boolean
        Return GameState.Exam.Finished
    End Function

    ''' <summary>
    ''' A level below the last was completed for the first time; the last level has its own message.
    ''' </summary>
    Private Function PassedLearn() As Boolean
        Return Imaging.AppState.RoundState.NewlyCompleted And Not Imaging.AppState.RoundState.FinalLevelCompleted
    End Function

    Private Sub timHideProgressMessage_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timHideProgressMessage.Tick
        timHideProgressMessage.Enabled = False
        thisExercise.ClassifiedAsExpert = False
        timCRaster()
        mnuMain.Enabled = True
    End Sub

    ''' <summary>
    ''' Home time ends the school day: the pupils' records are saved and the main window closes.
    ''' </summary>
    Private Sub timHometime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timHometime.Tick
        timHometime.Enabled = False
        SaveRecords()
        Close()
    End Sub

    Private Sub timHideExpertMessage_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timHideExpertMessage.Tick
        timHideExpertMessage.Enabled = False
        thisExercise.CashSetPointsReached = False
        timCRaster()
        mnuMain.Enabled = True
    End Sub
#End Region

End Class
End Namespace
