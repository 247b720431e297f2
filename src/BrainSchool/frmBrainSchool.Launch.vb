Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region "Starting a game"
    ' The games on the menu pages, by page and row, as HandleMenuClick names them.
    Private ReadOnly gszMagicHat As String = StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA")
    Private ReadOnly gszHeaviest As String = StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA==")
    Private ReadOnly gszSimpleSums As String = StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
    Private ReadOnly gszPlasticPuzzle As String = StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")
    Private ReadOnly gszShapeMaths As String = StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")
    Private ReadOnly gszTables As String = StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA=")
    Private ReadOnly gszBlocks As String = StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA")
    Private ReadOnly gszClassRegister As String = StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")
    Private ReadOnly gszTwins As String = StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA==")
    Private ReadOnly gszPaperPuzzle As String = StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")
    Private ReadOnly gszSchoolTrip As String = StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
    Private ReadOnly gszSchoolBus As String = StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
    Private ReadOnly gszSyllables As String = StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA")
    Private ReadOnly gszNumberPatterns As String = StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
    Private ReadOnly gszWordsworth As String = StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")
    Private ReadOnly gszRomanHistory As String = StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")
    Private ReadOnly gszMusicLessons As String = StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
    Private ReadOnly gszKakuro As String = StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A")
    Private ReadOnly gszSuDoku As String = StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA")
    Private ReadOnly gszMaze As String = StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA")

    Private Sub picGameDisplay_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picGameDisplay.MouseDown
        If Not mnuMain.Enabled Then Exit Sub
        If _state.ShowScore Then
            DrawMenuPage()
            Exit Sub
        End If
        HandleMenuClick(e.X, e.Y, _selectedIndex + 1)
    End Sub

    Private Sub ShowLevelLocked()
        MsgBox("This level is locked. Get full marks at the level before it to unlock it.", MsgBoxStyle.Exclamation, "Locked")
    End Sub

    Private Sub di()
        MsgBox("This game is not available in the unregistered version. Choose Register from the Help menu.", MsgBoxStyle.Exclamation, "Unregistered")
    End Sub

    ''' <summary>
    ''' Starts the chosen game at the chosen level, as StartWorldGame, StartLevelByIndex and
    ''' StartTrackGame do for theirs.
    ''' </summary>
    Private Sub LaunchGame(ByVal gameName As String)
        mnuMain.Enabled = False
        Imaging.AppState.RightSpeaker.stopSounds()
        Imaging.AppState.RoundState.Completed = False
        Imaging.AppState.RoundState.Aborted = False
        ClearGameDisplay()
        Imaging.AppState.RoundState.GameName = gameName
        Imaging.AppState.RoundState.Level = chosenLevel
        _progress.Level = chosenLevel
        BeginGame()
    End Sub

    Private Sub StartMagicHats()
        LaunchGame(gszMagicHat)
    End Sub

    Private Sub StartHeaviest()
        LaunchGame(gszHeaviest)
    End Sub

    Private Sub StartShapeMaths()
        LaunchGame(gszShapeMaths)
    End Sub

    Private Sub StartPlasticPuzzle()
        LaunchGame(gszPlasticPuzzle)
    End Sub

    Private Sub StartSimpleSums()
        LaunchGame(gszSimpleSums)
    End Sub

    Private Sub StartKakuro()
        LaunchGame(gszKakuro)
    End Sub

    Private Sub StartMaze()
        LaunchGame(gszMaze)
    End Sub

    Private Sub StartNumberPatterns()
        LaunchGame(gszNumberPatterns)
    End Sub

    Private Sub StartTwins()
        LaunchGame(gszTwins)
    End Sub

    Private Sub StartPaperPuzzle()
        LaunchGame(gszPaperPuzzle)
    End Sub

    Private Sub StartMusicLessons()
        LaunchGame(gszMusicLessons)
    End Sub

    Private Sub StartRomanHistory()
        LaunchGame(gszRomanHistory)
    End Sub

    Private Sub StartSuDoku()
        LaunchGame(gszSuDoku)
    End Sub

    Private Sub StartTTables()
        LaunchGame(gszTables)
    End Sub

    Private Sub StartClassRegister()
        LaunchGame(gszClassRegister)
    End Sub

    Private Sub StartSyllables()
        LaunchGame(gszSyllables)
    End Sub

    Private Sub StartSchoolBus()
        LaunchGame(gszSchoolBus)
    End Sub

    Private Sub timDisplayLevelInfo_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timDisplayLevelInfo.Tick
        timDisplayLevelInfo.Enabled = False
        timDelayB4WeDisplayTargetInfo.Enabled = True
    End Sub

    Private Sub timDisplayLevelAndTargetInfoForAMomentLonger_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timDisplayLevelAndTargetInfoForAMomentLonger.Tick
        timDisplayLevelAndTargetInfoForAMomentLonger.Enabled = False
        timStartGame.Enabled = True
    End Sub

    Private Sub timStartGame_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timStartGame.Tick
        timStartGame.Enabled = False
        _state.TargetInfoShown = False
        StartGame()
    End Sub
#End Region

#Region "Progress"
    Private Sub DoRefresh()
        mProgressView = New ProgressView
    End Sub

    ''' <summary>
    ''' Shows the chosen year's page with the pupil's gauges and the levels completed there, or the
    ''' levels completed on each page for the overall view.
    ''' </summary>
    Private Sub ShowProgress()
        Dim pupil As String = Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Caption
        If mProgressView.ShowOverall Then
            DrawMenuPage()
            _state.ShowScore = True
            _graphics.Clear(Color.White)
            _graphics.DrawString(pupil & ": overall progress", Imaging.AppState.BoldText12Font, _textBrush, 10, 10)
            For year As Integer = 1 To 4
                _graphics.DrawString("Year " & year & ": " & LevelsCompleted(year) & " of 25 levels", Imaging.AppState.Text12Font, _textBrush, 10, 20 + 30 * year)
            Next
        Else
            Dim year As Integer = 1
            If mProgressView.ShowYear2 Then year = 2
            If mProgressView.ShowYear3 Then year = 3
            If mProgressView.ShowYear4 Then year = 4
            _selectedIndex = year - 1
            DrawMenuPage()
            _state.ShowScore = True
            _graphics.DrawString(pupil & ", year " & year & ": " & LevelsCompleted(year) & " of 25 levels", Imaging.AppState.BoldText10Font, _textBrush, 4, Me.ClientSize.Height - 24)
        End If
        picGameDisplay.Image = _backBuffer
        picGameDisplay.Refresh()
    End Sub

    ''' <summary>
    ''' The levels the current pupil has completed in the five games of a year's page.
    ''' </summary>
    Friend Function LevelsCompleted(ByVal year As Integer) As Integer
        Dim record As ValueType = Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil)
        For game As Integer = year * 5 - 4 To year * 5
            Dim completed() As Boolean = CType(record.GetType().GetField("Exercise" & game.ToString("00") & "Completed").GetValue(record), Boolean())
            For level As Integer = 1 To 5
                If completed(level) Then LevelsCompleted += 1
            Next
        Next
    End Function
#End Region

End Class
End Namespace
