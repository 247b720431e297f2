' Shows the end-of-round results on the brain-school form, either as an accuracy summary or as a
' timed result. Both routines read the shared round state, fill the form's result labels with
' decoded text and formatted numbers, and map the score to a progress band from 0 (best) to 7.
' They then call UpdateBestScores, showProgressMark and timCRaster. If the round state reports a
' new record, they also call finishRound. Finally they start the display timer.
Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Progress band chosen by the latest results call and passed to showProgressMark. Because it
    ''' is a field, it keeps its previous value when no Select case matches.
    ''' </summary>
    Private _levelIndex As Integer

    Private _answeredLabel As ResultLabel
    Private _secondaryLabel As ResultLabel
    Private _correctLabel As ResultLabel
    Private _percentLabel As ResultLabel
    Private _timeLabel As ResultLabel
    Private _secondsLabel As ResultLabel

    ''' <summary>
    ''' Scores a round by accuracy: the percentage of questions answered correctly.
    ''' </summary>
    Private Sub ShowScoreSummary()
        _answeredLabel.Text = StringDecoder.TextCodec.Decode("WQBvAHUAIABhAG4AcwB3AGUAcgBlAGQAIAA=") & CType(Imaging.AppState.RoundState.CorrectCount, String)
        _secondaryLabel.Text = StringDecoder.TextCodec.Decode("bwB1AHQAIABvAGYAIAA=") & CType(Imaging.AppState.RoundState.QuestionCount, String) & StringDecoder.TextCodec.Decode("IABxAHUAZQBzAHQAaQBvAG4AcwA=")
        _correctLabel.Text = StringDecoder.TextCodec.Decode("YwBvAHIAcgBlAGMAdABsAHkALgA=")
        ' Shows the accuracy to two decimal places with a leading zero, so 17 of 20 gives 85.00
        ' between the decoded prefix and suffix.
        _percentLabel.Text = StringDecoder.TextCodec.Decode("PQAgAA==") & CType(FormatNumber(CType(Imaging.AppState.RoundState.CorrectCount / Imaging.AppState.RoundState.QuestionCount * 100, Double), 2, TriState.True, TriState.False, TriState.False), String) & StringDecoder.TextCodec.Decode("JQA=")
        _timeLabel.Text = StringDecoder.TextCodec.Decode("VABpAG0AZQAgAHQAYQBrAGUAbgA6AA==")
        _secondsLabel.Text = CType(FormatNumber(Imaging.AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False), String) & StringDecoder.TextCodec.Decode("cwAuAA==")

        Dim dblPercent As Double = Imaging.AppState.RoundState.CorrectCount / Imaging.AppState.RoundState.QuestionCount * 100
        ' Int truncates before banding, so 99.95 becomes 99 and lands in band 1. Only an exact 100
        ' reaches band 0.
        dblPercent = Int(dblPercent)

        ' NewRecord is read further down, after this call has run.
        UpdateBestScores()

        Select Case dblPercent
            ' A perfect score is the only case that runs the unlock selection and, in test mode,
            ' lookAtTheScore.
            Case 100
                _levelIndex = 0
                ApplyUnlockSelection()
                If Imaging.AppState.RoundState.IsTestMode = True Then Call lookAtTheScore()
            Case 90 To 99
                _levelIndex = 1
            Case 80 To 89
                _levelIndex = 2
            Case 70 To 79
                _levelIndex = 3
            Case 60 To 69
                _levelIndex = 4
            Case 50 To 59
                _levelIndex = 5
            Case 40 To 49
                _levelIndex = 6
            Case 0 To 39
                _levelIndex = 7
        End Select

        showProgressMark(_levelIndex, Imaging.AppState.RoundState.GameName, Imaging.AppState.RoundState.Level)

        _answeredLabel.Visible = True
        _secondaryLabel.Visible = True
        _correctLabel.Visible = True
        _percentLabel.Visible = True
        _timeLabel.Visible = True
        _secondsLabel.Visible = True

        ' Stacks the six labels 25 pixels apart, starting at 60.
        _answeredLabel.Top = 60
        _secondaryLabel.Top = 85
        _correctLabel.Top = 110
        _percentLabel.Top = 135
        _timeLabel.Top = 160
        _secondsLabel.Top = 185

        _state.ShowingResults = True
        timCRaster()

        If Imaging.AppState.RoundState.NewRecord = True Then
            ' The sound plays only outside test mode and only when the sounds option equals the
            ' decoded flag string. finishRound runs either way.
            If Imaging.AppState.RoundState.IsTestMode = False AndAlso Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ReloadSound)
            finishRound()
        End If

        'Display the results for a moment.
        timDisplayResultsForAMoment.Enabled = True

    End Sub


    ''' <summary>
    ''' Scores a round by speed: time taken as a percentage of the quiz length for the current
    ''' level, where lower is better.
    ''' </summary>
    Private Sub ShowDetailedResults()
        'Set the column headings.
        _answeredLabel.Text = StringDecoder.TextCodec.Decode("WQBvAHUAIABzAG8AbAB2AGUAZAAgAHQAaABlAA==")
        _secondaryLabel.Text = StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8AIABpAG4A")
        _correctLabel.Text = CType(FormatNumber(Imaging.AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False), String) & StringDecoder.TextCodec.Decode("IABzAGUAYwBvAG4AZABzAC4A")

        'Set the percent of the target time.
        Dim dblPercent As Double
        ' Only levels 1 to 5 are handled. Any other level leaves dblPercent at 0, which falls into
        ' the best band.
        Select Case Imaging.AppState.RoundState.Level
            Case 1
                dblPercent = Imaging.AppState.RoundState.SecondsTaken / Imaging.AppState.EighthGame.QuizLength(1) * 100
            Case 2
                dblPercent = Imaging.AppState.RoundState.SecondsTaken / Imaging.AppState.EighthGame.QuizLength(2) * 100
            Case 3
                dblPercent = Imaging.AppState.RoundState.SecondsTaken / Imaging.AppState.EighthGame.QuizLength(3) * 100
            Case 4
                dblPercent = Imaging.AppState.RoundState.SecondsTaken / Imaging.AppState.EighthGame.QuizLength(4) * 100
            Case 5
                dblPercent = Imaging.AppState.RoundState.SecondsTaken / Imaging.AppState.EighthGame.QuizLength(5) * 100
        End Select
        ' Truncation works as in ShowScoreSummary. For example, 30 seconds against a length of 24
        ' gives 125, which is band 1. A result of 100.9 becomes 100, which is band 0.
        dblPercent = Int(dblPercent)

        UpdateBestScores()

        'Give a "progress mark".
        Select Case dblPercent
            ' Finishing at or under the level's quiz length earns the best band, with the same
            ' unlock and test-mode handling as a perfect accuracy score.
            Case 0 To 100
                _levelIndex = 0
                Call ApplyUnlockSelection()
                If Imaging.AppState.RoundState.IsTestMode = True Then Call lookAtTheScore()
            Case 101 To 125
                _levelIndex = 1
            Case 126 To 160
                _levelIndex = 2
            Case 161 To 200
                _levelIndex = 3
            Case 201 To 250
                _levelIndex = 4
            Case 251 To 325
                _levelIndex = 5
            Case 326 To 425
                _levelIndex = 6
            ' A result above 100000 matches no case, so _levelIndex keeps the band from the
            ' previous call.
            Case 426 To 100000
                _levelIndex = 7
        End Select

        showProgressMark(_levelIndex, Imaging.AppState.RoundState.GameName, Imaging.AppState.RoundState.Level)

        _answeredLabel.Visible = True
        _secondaryLabel.Visible = True
        _correctLabel.Visible = True
        ' This view uses only the first three labels, so the accuracy-only labels are hidden.
        _percentLabel.Visible = False
        _timeLabel.Visible = False
        _secondsLabel.Visible = False

        _answeredLabel.Top = 60
        _secondaryLabel.Top = 85
        _correctLabel.Top = 110

        _state.ShowingResults = True
        timCRaster()

        If Imaging.AppState.RoundState.NewRecord = True Then
            If Imaging.AppState.RoundState.IsTestMode = False AndAlso Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ReloadSound)
            finishRound()
        End If

        'Display the results for a moment.
        timDisplayResultsForAMoment.Enabled = True

    End Sub

End Class
End Namespace
