Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' What the main window shows besides the menu page.
    ''' </summary>
    Private Structure DisplayState
        Public PianoActive As Boolean
        Public TargetInfoShown As Boolean
        Public ShowingResults As Boolean
        Public ShowScore As Boolean

        Public Property IsShown() As Boolean
            Get
                Return ShowScore
            End Get
            Set(ByVal value As Boolean)
                ShowScore = value
            End Set
        End Property
    End Structure

    Private Structure ProgressInfo
        Public Level As Integer
    End Structure

    ''' <summary>
    ''' The progress view chosen from the progress menu: one flag for each year and one for overall.
    ''' </summary>
    Private Structure ProgressView
        Public ShowYear3 As Boolean
        Public ShowYear1 As Boolean
        Public ShowYear2 As Boolean
        Public ShowYear4 As Boolean
        Public ShowOverall As Boolean
    End Structure

    Private _backBuffer As Bitmap
    Private _overlayBuffer As Bitmap
    Private _overlayGraphics As Graphics
    Private _markerImages(3) As Bitmap
    Private _bonusImages(6) As Bitmap
    Private _finalImage As Bitmap

    Private Const DataFileName As String = "BrainSchool.dat"

    Private Sub frmBrainSchool_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Stubs.BlankResources.Install()
        _resourceAssembly = objAssembly
        _textBrush = Imaging.AppState.BlackBrush
        _shadowBrush = brushGrey
        _shadowBrush2 = brushGrey
        _highlightBrush = brushYellow
        _images = New IconSet
        CreateResultLines()
        SetLayoutFlags()
        OnSplashLoaded(sender, e)
        LoadImages()
        _images.NameSprites()
        DrawMenuPage()
    End Sub

    Private Sub frmBrainSchool_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        SetLayoutFlags()
        If picGameDisplay Is Nothing OrElse _graphics Is Nothing Then Exit Sub
        picGameDisplay.Width = Me.Width
        picGameDisplay.Height = Me.Height
        picSplash.Left = (Me.Width - picSplash.Width) / 2
        picSplash.Top = (Me.Height - picSplash.Height) / 4
        LoadImages()
        _images.NameSprites()
        DrawMenuPage()
    End Sub

    Private Sub frmBrainSchool_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If _graphics Is Nothing OrElse picSplash.Visible Then Exit Sub
        If ShowRoundResult() Then Exit Sub
        DrawMenuPage()
        mnuMain.Enabled = True
    End Sub

    ''' <summary>
    ''' Large from 480 pixels wide; below that small, with the taller rows once the height allows them.
    ''' </summary>
    Private Sub SetLayoutFlags()
        Imaging.AppState.ScreenLayout.LargeScreen = Me.ClientSize.Width >= 480
        Imaging.AppState.ScreenLayout.SmallScreen = Not Imaging.AppState.ScreenLayout.LargeScreen
        Imaging.AppState.ScreenLayout.SmallScreenDetailed = Imaging.AppState.ScreenLayout.SmallScreen And Me.ClientSize.Height >= 300
    End Sub

    ''' <summary>
    ''' Draws the current menu page (_selectedIndex 0 to 3) into the back buffer and shows it.
    ''' </summary>
    Private Sub DrawMenuPage()
        _state.ShowScore = False
        If _graph IsNot Nothing Then _graph.Visible = False
        _graphics.Clear(Color.White)
        Select Case _selectedIndex
            Case 0
                DrawMenuPageOne()
            Case 1
                DrawMenuPageTwo()
            Case 2
                DrawMenuPageThree()
            Case 3
                DrawMenuPageFour()
        End Select
        picGameDisplay.Image = _backBuffer
        picGameDisplay.Refresh()
    End Sub

    Private Sub DrawMenuIcon(ByVal gameName As String, ByVal y As Integer)
        Dim size As Integer = If(Imaging.AppState.ScreenLayout.LargeScreen, 32, 16)
        _graphics.DrawImage(Imaging.AppState.IconImage, New Rectangle(Me.ClientSize.Width - size - 8, y, size, size))
    End Sub

    ''' <summary>
    ''' Clears the display for the next game, whose launcher sets its own target if it has one.
    ''' </summary>
    Private Sub ClearGameDisplay()
        PrepareTargets()
        _graphics.Clear(Color.White)
        picGameDisplay.Image = _backBuffer
        picGameDisplay.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the level about to start and, once the delay timer has set TargetInfoShown, its target.
    ''' </summary>
    Private Sub DisplayTargetInfo()
        _graphics.Clear(Color.White)
        _graphics.DrawString("Level " & _progress.Level, Imaging.AppState.BoldText16Font, _textBrush, 20, 40)
        If _state.TargetInfoShown And Imaging.AppState.RoundState.BlocksTarget + Imaging.AppState.RoundState.TrackTarget > 0 Then _graphics.DrawString("Target: " & (Imaging.AppState.RoundState.BlocksTarget + Imaging.AppState.RoundState.TrackTarget), Imaging.AppState.BoldText12Font, _textBrush, 20, 80)
        picGameDisplay.Image = _backBuffer
        picGameDisplay.Refresh()
    End Sub

    Private Sub BeginGame()
        _state.TargetInfoShown = False
        DisplayTargetInfo()
        timDisplayLevelInfo.Enabled = True
    End Sub

    Private Sub ResetSoundState()
        If Imaging.AppState.LeftSpeaker IsNot Nothing Then Imaging.AppState.LeftSpeaker.stopSounds()
        If Imaging.AppState.RightSpeaker IsNot Nothing Then Imaging.AppState.RightSpeaker.stopSounds()
    End Sub

    Private Sub ResetMusicState()
        _state.PianoActive = False
    End Sub

    ''' <summary>
    ''' Plays the background piano while it is switched on and not paused, and stops it otherwise.
    ''' </summary>
    Private Sub UpdatePiano()
        If Imaging.AppState.RightSpeaker Is Nothing Then Exit Sub
        If _state.PianoActive And Imaging.AppState.ProgramOptions.PianoEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            PlayBackgroundTrack()
        Else
            Imaging.AppState.RightSpeaker.stopSounds()
        End If
    End Sub

    Private Sub PlayBackgroundTrack()
        Imaging.AppState.RightSpeaker.playSound(Imaging.AppState.BackgroundSound)
    End Sub

    Private Sub UpdateYearMenuChecks()
        mnuYear1Exam.Checked = GameState.Exam.Kind = 1
        mnuYear2Exam.Checked = GameState.Exam.Kind = 2
        mnuYear3Exam.Checked = GameState.Exam.Kind = 3
        mnuYear4Exam.Checked = GameState.Exam.Kind = 4
    End Sub

    Private Sub PrepareTargets()
        Imaging.AppState.RoundState.BlocksTarget = 0
        Imaging.AppState.RoundState.TrackTarget = 0
    End Sub

    Private Sub PrepareLevel()
        chosenLevel = 1
        _progress.Level = 1
    End Sub

#Region "The data file"
    ''' <summary>
    ''' The settings and the ten pupils' records live in one text file in the program's folder: a
    ''' line for each setting and for each field of a pupil's record, its values separated by tabs.
    ''' </summary>
    Friend Shared Function DataFilePath() As String
        If Imaging.AppState.AppFolder = "" Then Imaging.AppState.AppFolder = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Return System.IO.Path.Combine(Imaging.AppState.AppFolder, DataFileName)
    End Function

    Private Shared Function ReadDataFile() As System.Collections.Generic.Dictionary(Of String, String())
        Dim entries As New System.Collections.Generic.Dictionary(Of String, String())
        If System.IO.File.Exists(DataFilePath()) Then
            For Each line As String In System.IO.File.ReadAllLines(DataFilePath())
                Dim parts() As String = line.Split(ControlChars.Tab)
                If parts.Length > 1 Then entries(parts(0)) = parts.Skip(1).ToArray()
            Next
        End If
        Return entries
    End Function

    ''' <summary>
    ''' The sound and piano switches and the quit request; both switches are on when absent.
    ''' </summary>
    Friend Sub LoadSettings()
        Dim entries = ReadDataFile()
        Dim isOn As String = StringDecoder.TextCodec.Decode("MQA=")
        Imaging.AppState.ProgramOptions.SoundsEnabled = If(entries.ContainsKey("SoundsEnabled"), entries("SoundsEnabled")(0), isOn)
        Imaging.AppState.ProgramOptions.PianoEnabled = If(entries.ContainsKey("PianoEnabled"), entries("PianoEnabled")(0), isOn)
        Imaging.AppState.ProgramOptions.QuitRequested = If(entries.ContainsKey("QuitRequested"), entries("QuitRequested")(0), "0")
    End Sub

    ''' <summary>
    ''' The current pupil, 1 to 10; the first when absent.
    ''' </summary>
    Friend Sub LoadProfile()
        Dim entries = ReadDataFile()
        Imaging.AppState.CurrentPupil = If(entries.ContainsKey("Pupil"), CInt(entries("Pupil")(0)), 1)
    End Sub

    ''' <summary>
    ''' Reads the ten pupils' records; a pupil the file lacks starts from InitializeLevel's defaults,
    ''' and the file is written when it was absent.
    ''' </summary>
    Friend Sub LoadGameData()
        Dim existed As Boolean = System.IO.File.Exists(DataFilePath())
        Dim entries = ReadDataFile()
        For pupil As Integer = 0 To 10
            Imaging.AppState.PupilRecords(pupil) = CType(Imaging.AppState.NewSizedRecord(GetType(Imaging.AppState.PupilRecord)), Imaging.AppState.PupilRecord)
            If pupil > 0 Then InitializeLevel(pupil)
            Dim record As ValueType = Imaging.AppState.PupilRecords(pupil)
            For Each field As System.Reflection.FieldInfo In record.GetType().GetFields()
                Dim key As String = pupil & "." & field.Name
                If Not entries.ContainsKey(key) Then Continue For
                If field.FieldType.IsArray Then
                    Dim values As Array = CType(field.GetValue(record), Array)
                    For index As Integer = 0 To Math.Min(values.Length, entries(key).Length) - 1
                        values.SetValue(Convert.ChangeType(entries(key)(index), field.FieldType.GetElementType()), index)
                    Next
                Else
                    field.SetValue(record, Convert.ChangeType(entries(key)(0), field.FieldType))
                End If
            Next
            Imaging.AppState.PupilRecords(pupil) = CType(record, Imaging.AppState.PupilRecord)
        Next
        If Not existed Then SaveRecords()
    End Sub

    Friend Shared Sub SaveRecords()
        Dim lines As New System.Collections.Generic.List(Of String)
        lines.Add("SoundsEnabled" & ControlChars.Tab & Imaging.AppState.ProgramOptions.SoundsEnabled)
        lines.Add("PianoEnabled" & ControlChars.Tab & Imaging.AppState.ProgramOptions.PianoEnabled)
        lines.Add("QuitRequested" & ControlChars.Tab & Imaging.AppState.ProgramOptions.QuitRequested)
        lines.Add("Pupil" & ControlChars.Tab & Imaging.AppState.CurrentPupil)
        For pupil As Integer = 1 To 10
            Dim record As Object = Imaging.AppState.PupilRecords(pupil)
            For Each field As System.Reflection.FieldInfo In record.GetType().GetFields()
                Dim value As Object = field.GetValue(record)
                If value Is Nothing Then Continue For
                Dim texts As New System.Collections.Generic.List(Of String)
                If field.FieldType.IsArray Then
                    For Each item As Object In CType(value, Array)
                        texts.Add(CStr(item))
                    Next
                Else
                    texts.Add(CStr(value))
                End If
                lines.Add(pupil & "." & field.Name & ControlChars.Tab & String.Join(ControlChars.Tab, texts.Select(Function(t) If(t, "").Replace(ControlChars.Tab, " "))))
            Next
        Next
        System.IO.File.WriteAllLines(DataFilePath(), lines)
    End Sub

    ''' <summary>
    ''' The pupil menu shows the ten names with the current pupil checked.
    ''' </summary>
    Private Sub ApplySettings()
        Dim items() As MenuItem = {mnuPlayer01, mnuPlayer02, mnuPlayer03, mnuPlayer04, mnuPlayer05, mnuPlayer06, mnuPlayer07, mnuPlayer08, mnuPlayer09, mnuPlayer10}
        For pupil As Integer = 1 To 10
            items(pupil - 1).Text = Imaging.AppState.PupilRecords(pupil).Caption
            items(pupil - 1).Checked = pupil = Imaging.AppState.CurrentPupil
        Next
    End Sub
#End Region

    ''' <summary>
    ''' A line of the results screen. The older results code sets its Caption, Enabled and BoxHeight,
    ''' which are its text, whether it shows and its top.
    ''' </summary>
    Private Class ScoreLine
        Inherits Label

        Public Property Caption() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Shadows Property Enabled() As Boolean
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property

        Public Property BoxHeight() As Integer
            Get
                Return Top
            End Get
            Set(ByVal value As Integer)
                Top = value
            End Set
        End Property
    End Class

    Private Class ResultLabel
        Inherits ScoreLine
    End Class

    Private Structure ExerciseState
        Public ClassifiedAsExpert As Boolean
        Public CashSetPointsReached As Boolean
        Public outro As Boolean
    End Structure

    ''' <summary>
    ''' The 24 images that LoadImages cuts; the menu gauges and the reports read them under the names
    ''' below.
    ''' </summary>
    Private Class IconSet
        Public Sprite01, Sprite02, Sprite03, Sprite04, Sprite05, Sprite06, Sprite07, Sprite08 As Image
        Public Sprite09, Sprite10, Sprite11, Sprite12, Sprite13, Sprite14, Sprite15, Sprite16 As Image
        Public Sprite17, Sprite18, Sprite19, Sprite20, Sprite21, Sprite22, Sprite23, Sprite24 As Image

        Public FilledImage, CurrentImage, EmptyImage As Image
        Public Row1Icon, Row2Icon, Row3Icon, Row4Icon, Row5Icon, Row6Icon As Image
        Public Row1SmallIcon, Row2SmallIcon, Row3SmallIcon, Row4SmallIcon, Row5SmallIcon, Row6SmallIcon As Image
        Public Icon1, Icon2, Icon3, Icon4, Icon5, Icon6 As Image

        ''' <summary>
        ''' Gives the sprites their names: the gauge's three steps, then the reports' grade icons, large
        ''' and small; the level view draws the large ones.
        ''' </summary>
        Public Sub NameSprites()
            FilledImage = Sprite01 : CurrentImage = Sprite02 : EmptyImage = Sprite03
            Row1Icon = Sprite04 : Row2Icon = Sprite05 : Row3Icon = Sprite06
            Row4Icon = Sprite07 : Row5Icon = Sprite08 : Row6Icon = Sprite09
            Row1SmallIcon = Sprite10 : Row2SmallIcon = Sprite11 : Row3SmallIcon = Sprite12
            Row4SmallIcon = Sprite13 : Row5SmallIcon = Sprite14 : Row6SmallIcon = Sprite15
            Icon1 = Row1Icon : Icon2 = Row2Icon : Icon3 = Row3Icon
            Icon4 = Row4Icon : Icon5 = Row5Icon : Icon6 = Row6Icon
        End Sub
    End Class

End Class
End Namespace
