Imports Imaging

Namespace BrainSchool
Partial Public Class frmBrainSchool
	Inherits System.Windows.Forms.Form


	Private _gameStarting As Boolean

	Private _selectedIndex As Integer
	''' <summary>
	''' The splash stream is kept in a field because a GDI+ Bitmap built from a stream needs that
	''' stream open for the bitmap's whole life.
	''' </summary>
	Private _resourceAssembly As Reflection.Assembly, _splashStream As System.IO.Stream

	Private _state As DisplayState
	Private _progress As ProgressInfo

	Private Sub LoadSounds()

		'TO LOAD SOUND BITES:

		AppState.HoverSound = New hssNET.Sound
		AppState.SuccessSound = New hssNET.Sound
		AppState.ClickSound = New hssNET.Sound
		AppState.StopSound = New hssNET.Sound
		AppState.JumpSound = New hssNET.Sound
		AppState.HitSound = New hssNET.Sound
		AppState.AnswerSound = New hssNET.Sound
		AppState.ErrorSound = New hssNET.Sound
		AppState.StartSound = New hssNET.Sound
		AppState.CoinSound = New hssNET.Sound
		AppState.DoorSound = New hssNET.Sound
		AppState.MenuSound = New hssNET.Sound
		AppState.ThemeSound = New hssNET.Sound
		AppState.AmbientSound = New hssNET.Sound
		AppState.BackgroundSound = New hssNET.Sound
		AppState.WinSound = New hssNET.Sound
		AppState.LoseSound = New hssNET.Sound
		AppState.PauseSound = New hssNET.Sound
		AppState.ReloadSound = New hssNET.Sound
		AppState.ShootSound = New hssNET.Sound
		AppState.ExplosionSound = New hssNET.Sound
		AppState.TimerSound = New hssNET.Sound
		AppState.AlarmSound = New hssNET.Sound

		' Every Sound object is created above, outside this Try, so no sound field is left Nothing
		' if a speaker fails to open; a failed load skips every later load and leaves those sounds
		' empty.
		Try
			AppState.LeftSpeaker = New hssNET.Speaker()
			AppState.RightSpeaker = New hssNET.Speaker()

			' Both speakers are opened with the same values: 22050 Hz, 16 bits per sample, device
			' 0 and 8 buffers.
			Dim frequency As UInteger = Convert.ToUInt32(22050)
			Dim bitsPerSample As UInteger = Convert.ToUInt32(16)
			Dim deviceNumber As UInteger = Convert.ToUInt32(0)
			Dim numberOfBuffers As UInteger = Convert.ToUInt32(8)

			AppState.LeftSpeaker.open(frequency, bitsPerSample, False, deviceNumber, numberOfBuffers)
			AppState.RightSpeaker.open(frequency, bitsPerSample, False, deviceNumber, numberOfBuffers)

			AppState.AppFolder = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

			Dim stemp As String
			Dim tf As UInteger = Convert.ToUInt32(1)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwB3AGgAbwBvAHMAaAAuAHcAYQB2AA==")
			AppState.HoverSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBiAG8AaQBuAGcALgB3AGEAdgA=")
			AppState.ClickSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBiAHUAcwAuAHcAYQB2AA==")
			AppState.SuccessSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBjAGwAaQBjAGsAMwAuAHcAYQB2AA==")
			AppState.StopSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBjAGwAaQBjAGsANAAuAHcAYQB2AA==")
			AppState.JumpSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBjAGwAaQBjAGsANQAuAHcAYQB2AA==")
			AppState.HitSound.load(stemp, tf)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBjAG8AcgByAGUAYwB0ADEALgB3AGEAdgA=")
			AppState.AnswerSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBjAG8AcgByAGUAYwB0ADIALgB3AGEAdgA=")
			AppState.ErrorSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBjAG8AcgByAGUAYwB0ADQALgB3AGEAdgA=")
			AppState.StartSound.load(stemp, tf)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwB3AHIAbwBuAGcAMgAuAHcAYQB2AA==")
			AppState.CoinSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwB3AHIAbwBuAGcAOAAuAHcAYQB2AA==")
			AppState.DoorSound.load(stemp, tf)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBzAGUAbABlAGMAdAAxAC4AdwBhAHYA")
			AppState.MenuSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBjAG8AbQBwAGwAZQB0AGUAZAAxAC4AdwBhAHYA")
			AppState.ThemeSound.load(stemp, tf)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwB1AG4AZABvADEALgB3AGEAdgA=")
			AppState.AmbientSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBzAGMAaABvAG8AbABiAGUAbABsADEALgB3AGEAdgA=")
			AppState.BackgroundSound.load(stemp, tf)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBhAHAAcABsAGEAdQBzAGUAMQAuAHcAYQB2AA==")
			AppState.WinSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBhAHAAcABsAGEAdQBzAGUAMgAuAHcAYQB2AA==")
			AppState.LoseSound.load(stemp, tf)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwB0AGkAYwBrAHQAbwBjAGsALgB3AGEAdgA=")
			AppState.PauseSound.load(stemp, tf)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBiAGUAcwB0AHIAZQBzAHUAbAB0AHMALgB3AGEAdgA=")
			AppState.ReloadSound.load(stemp, tf)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwB5AGUAYQByAGMAbwBtAHAAbABlAHQAZQAuAHcAYQB2AA==")
			AppState.ShootSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBoAG8AbQBlAHQAaQBtAGUAMQAuAHcAYQB2AA==")
			AppState.AlarmSound.load(stemp, tf)
			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBiAGEAYwBoAGIAYQBjAGsAZwByAG8AdQBuAGQALgB3AGEAdgA=")
			AppState.ExplosionSound.load(stemp, tf)

			' Only the right speaker gets a volume call here; the left speaker gets none in this
			' method.
			Dim volume As UInteger = Convert.ToUInt32(20)
			AppState.RightSpeaker.volumeSounds(volume)

			stemp = AppState.AppFolder & StringDecoder.TextCodec.Decode("LwBiAGEAYwBrAGcAcgBvAHUAbgBkADIALgB3AGEAdgA=")
			AppState.TimerSound.load(stemp, tf)

		Catch xException As Exception
			' MsgBox is modal, so Status keeps this first value for as long as the box is open and
			' takes the second only once it closes.
			AppState.MessageState.Status = StringDecoder.TextCodec.Decode("bQBzAGcAYgBvAHgA")
			MsgBox(xException.Message)
			AppState.MessageState.Status = StringDecoder.TextCodec.Decode("dQBuAGsAbgBvAHcAbgA=")
		End Try

	End Sub

	Private Sub OnSplashLoaded(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		_splashStream = _resourceAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AcwBwAGwAYQBzAGgALgBnAGkAZgA="))
		Dim bims As System.Drawing.Bitmap = New System.Drawing.Bitmap(_splashStream)

		'nb we lose quality somewhat having to abide by the max width / length allowed etc, so might need to re-jig
		'this splash image (at least if trying to use it at a high resolution eg a power of 2)

		If AppState.ScreenLayout.LargeScreen = True Then
			' high resoln screen
			picSplash.Width = 384
			picSplash.Height = 272

			picSplash.Image = bims

			' This centres the splash across and puts a quarter of the spare height above it, e.g.
			' a height of 600 gives (600 - 272) / 4 = 82.
			picSplash.Left = (Me.Width - 384) / 2
			picSplash.Top = (Me.Height - 272) / 4

		Else

			' The low resolution size is exactly half the high resolution one.
			picSplash.Width = 192
			picSplash.Height = 136
			picSplash.Image = bims
			picSplash.Left = (Me.Width - 192) / 2
			picSplash.Top = (Me.Height - 136) / 4

		End If

		' Refresh paints the splash now, because the loading below runs on the UI thread and
		' nothing is drawn until this handler returns.
		picSplash.Refresh()

		ResetSoundState()
		ResetMusicState()

		'here: reset a couple of flags in case it's being run for the second time from start menu option!
		AppState.MessageState.Status = StringDecoder.TextCodec.Decode("dQBuAGsAbgBvAHcAbgA=")
		AppState.IsLocked = False
		AppState.IsVisible = True

		picGameDisplay.Width = Me.Width
		picGameDisplay.Height = Me.Height

		' Randomize seeds Rnd from the system timer, so each run gets a new sequence.
		Randomize()

		_gameStarting = False

		timStartGame.Interval = 3000	'i would like it to be equal to the time to play levels music clip, but vary to be safe
		timDisplayLevelAndTargetInfoForAMomentLonger.Interval = 2500

		' Defaults load first and the settings load over them; sounds must load before the start
		' sound is played below.
		GameConfig.DefaultsLoader.LoadDefaults()
		LoadSettings()
		LoadProfile()
		LoadGameData()
		LoadSounds()
		ApplySettings()
		If AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
			mnuSoundsOn.Checked = True
		Else
			mnuSoundsOn.Checked = False
		End If
		If AppState.ProgramOptions.PianoEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
			mnuBackgroundPianoOn.Checked = True
		Else
			mnuBackgroundPianoOn.Checked = False
		End If
		' Application.Exit only tells the message loops to stop, so Exit Sub is needed to keep the
		' rest of the setup from running.
		If AppState.ProgramOptions.QuitRequested = StringDecoder.TextCodec.Decode("MQA=") Then
			Application.Exit()
			GC.Collect()
			Exit Sub
		End If

		If AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then	' sounds switched on
			' TimerSound is loaded last in LoadSounds, after the volume call, and plays on the
			' left speaker.
			AppState.LeftSpeaker.playSound(AppState.TimerSound)
		End If

		UpdatePiano()

		_selectedIndex = 0
		PrepareTargets()
		PrepareLevel()

		Text = AppState.PupilRecords(AppState.CurrentPupil).Caption

		UpdateYearMenuChecks()

		' The splash is hidden and the menus are enabled only once all loading is done; on a quit
		' request they are never enabled.
		AppState.IsVisible = False
		picSplash.Visible = False

		mnuMain.Enabled = True
		mnuVarious.Enabled = True

		' UpdatePiano runs once before this flag is set and once after.
		_state.PianoActive = True 'unpause piano
		UpdatePiano()
		timStartPiano.Enabled = True

		If AppState.IsDirty = True Then
			PlayBackgroundTrack()	' deals with background track
		End If

	End Sub

	Private Sub StartWorldGame()

		mnuMain.Enabled = False
		'nb most subr's called here will be different for each start game menu item - ie just copy PART.

		AppState.RightSpeaker.stopSounds()
		' Clearing both flags stops the last game's result from carrying over to this one.
		AppState.RoundState.Completed = False
		AppState.RoundState.Aborted = False

		ClearGameDisplay()
		AppState.RoundState.GameName = StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")

		AppState.RoundState.Level = chosenLevel
		' _progress.Level is set before BeginGame runs, so the game starts with the chosen level.
		_progress.Level = AppState.RoundState.Level	'added to be able to add in spaces
		BeginGame()

	End Sub
	Private Sub StartLevelByIndex()

		mnuMain.Enabled = False
		'nb most subr's called here will be different for each start game menu item - ie just copy PART.

		AppState.RightSpeaker.stopSounds()
		AppState.RoundState.Completed = False
		AppState.RoundState.Aborted = False

		ClearGameDisplay()
		AppState.RoundState.GameName = StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA")

		AppState.RoundState.Level = chosenLevel
		AppState.RoundState.BlocksScore = 0
		' The level is used as an index into Targets, so chosenLevel must be in range for that
		' grid; the score is reset before the target is read.
		AppState.RoundState.BlocksTarget = AppState.SeventhGame.MaxNumber(AppState.RoundState.Level)
		_progress.Level = AppState.RoundState.Level	'added to be able to add in spaces
		BeginGame()

	End Sub

	Private Sub StartTrackGame()

		mnuMain.Enabled = False
		'nb most subr's called here will be different for each start game menu item - ie just copy PART.

		AppState.RightSpeaker.stopSounds()
		AppState.RoundState.Completed = False
		AppState.RoundState.Aborted = False

		ClearGameDisplay()
		AppState.RoundState.GameName = StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")

		AppState.RoundState.Level = chosenLevel
		AppState.RoundState.TrackScore = 0
		' As in the blocks game, the level must be a valid index into SeventeenthGame.Targets.
		AppState.RoundState.TrackTarget = AppState.SeventeenthGame.MaxNumber(AppState.RoundState.Level)
		_progress.Level = AppState.RoundState.Level	'added to be able to add in spaces
		BeginGame()

	End Sub
End Class
End Namespace
