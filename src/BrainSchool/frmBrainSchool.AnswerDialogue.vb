' Shows end-of-round results on six ScoreLine rows, then, after a timer delay, picks the message
' that follows. btAllDone_Click fills four rows with exam results. When the score beats the
' pupil's stored counter for that Exam.Kind, it stores the new score, flags NewRecord and saves.
' Exercise1AnswerDone and Exercise2AnswerDone fill all six rows, map the truncated percentage to
' progressMark and save when NewRecord is set. Each sets ShowingResults, calls timCRaster and
' enables timDisplayResultsForAMoment, whose Tick calls BringDialogueIntoPlay to clear
' ShowingResults and choose the pass, final-level or outro path.
Option Strict Off
Option Explicit On

Imports GameState
Imports TextCoding

Namespace BrainSchool
Partial Public Class frmBrainSchool
	Inherits System.Windows.Forms.Form
	
	
	
	''' <summary>
	''' Within this file Carriage is only assigned, to -1 by btCancel_Click.
	''' </summary>
	Dim Carriage As Integer
	
	
	
	
	''' <summary>
	''' Holds 0 to 7 from the percentage bands in the exercise handlers, or -1 after exam results, a
	''' value outside those bands.
	''' </summary>
	Dim progressMark As Integer
	
	''' <summary>
	''' BringDialogueIntoPlay sets its ClassifiedAsExpert, CashSetPointsReached or outro flag,
	''' depending on which path it takes.
	''' </summary>
	Dim thisExercise As ExerciseState
	
	''' <summary>
	''' The six result rows are stacked by BoxHeight at 60, 85, 110, 135, 160 and 185, each 25 below
	''' the last.
	''' </summary>
	Dim resultLine1 As ScoreLine
	
	Dim resultLine2 As ScoreLine
	
	Dim resultLine3 As ScoreLine
	
	Dim resultLine4 As ScoreLine
	
	Dim resultLine5 As ScoreLine
	
	Dim resultLine6 As ScoreLine
	
	''' <summary>
	''' The four cases differ only in the captions and in which CounterNValue they read and write. A
	''' Kind outside 1 to 4 leaves every caption and progressMark as they were, but still runs the
	''' display steps below.
	''' </summary>
	Private Sub btAllDone_Click()
		
		formState.MenuShown = False
		
		Select Case Exam.Kind
			
			Case 1
				resultLine1.Caption = StringDecoder.Decode("RQB4AGEAbQAgAFIAZQBzAHUAbAB0AHMA")
				resultLine2.Caption = StringDecoder.Decode("WQBlAGEAcgAgADEA")
				resultLine3.Caption = CStr(Exam.Score)
				resultLine4.Caption = StringDecoder.Decode("QwBvAHIAcgBlAGMAdAAgAEEAbgBzAHcAZQByAHMA")
				' The stored best is a string converted with CDbl, and the test is strictly
				' greater. A stored "12" with a score of 13 records a new best, while a score of
				' 12 skips the sound, the update and the save.
				If Exam.Score > CDbl(Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Counter1Value) Then
					If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.Decode("MQA=") Then
						Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ReloadSound)
					End If
					' The new best is written back as text, matching how the counter is read
					' above.
					Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Counter1Value = CStr(Exam.Score)
					Imaging.AppState.RoundState.NewRecord = True
					Call SaveRecords()
				End If
				progressMark = -1
			
			Case 2
				resultLine1.Caption = StringDecoder.Decode("RQB4AGEAbQAgAFIAZQBzAHUAbAB0AHMA")
				resultLine2.Caption = StringDecoder.Decode("WQBlAGEAcgAgADIA")
				resultLine3.Caption = CStr(Exam.Score)
				resultLine4.Caption = StringDecoder.Decode("QwBvAHIAcgBlAGMAdAAgAEEAbgBzAHcAZQByAHMA")
				If Exam.Score > CDbl(Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Counter2Value) Then
					If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.Decode("MQA=") Then
						Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ReloadSound)
					End If
					Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Counter2Value = CStr(Exam.Score)
					Imaging.AppState.RoundState.NewRecord = True
					Call SaveRecords()
				End If
				progressMark = -1
			
			Case 3
				resultLine1.Caption = StringDecoder.Decode("RQB4AGEAbQAgAFIAZQBzAHUAbAB0AHMA")
				resultLine2.Caption = StringDecoder.Decode("WQBlAGEAcgAgADMA")
				resultLine3.Caption = CStr(Exam.Score)
				resultLine4.Caption = StringDecoder.Decode("QwBvAHIAcgBlAGMAdAAgAEEAbgBzAHcAZQByAHMA")
				If Exam.Score > CDbl(Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Counter3Value) Then
					If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.Decode("MQA=") Then
						Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ReloadSound)
					End If
					Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Counter3Value = CStr(Exam.Score)
					Imaging.AppState.RoundState.NewRecord = True
					Call SaveRecords()
				End If
				progressMark = -1
			
			Case 4
				resultLine1.Caption = StringDecoder.Decode("QgByAGEAaQBuACAAUwBjAGgAbwBvAGwA")
				resultLine2.Caption = StringDecoder.Decode("WQBlAGEAcgAgADQAIABGAGkAbgBhAGwAcwA=")
				resultLine3.Caption = CStr(Exam.Score)
				resultLine4.Caption = StringDecoder.Decode("QwBvAHIAcgBlAGMAdAAgAEEAbgBzAHcAZQByAHMA")
				If Exam.Score > CDbl(Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Counter4Value) Then
					If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.Decode("MQA=") Then
						Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ReloadSound)
					End If
					Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Counter4Value = CStr(Exam.Score)
					Imaging.AppState.RoundState.NewRecord = True
					Call SaveRecords()
				End If
				progressMark = -1
			
		End Select
		
		' Exam results use only the first four rows. Rows 5 and 6 are disabled, and their captions
		' are left as they were.
		resultLine1.Enabled = True
		resultLine2.Enabled = True
		resultLine3.Enabled = True
		resultLine4.Enabled = True
		resultLine5.Enabled = False
		resultLine6.Enabled = False
		
		resultLine1.BoxHeight = 60
		resultLine2.BoxHeight = 85
		resultLine3.BoxHeight = 110
		resultLine4.BoxHeight = 135
		resultLine5.BoxHeight = 160
		resultLine6.BoxHeight = 185
		
		' Stays True until BringDialogueIntoPlay clears it after the timer fires.
		_state.ShowingResults = True
		
		' timCRaster runs after ShowingResults is set, so it sees the result state.
		Call timCRaster()
		Call displayMainChoices2()
		
		
		
		' The Tick handler turns this timer off again, so the results stay up for a single
		' interval.
		Me.timDisplayResultsForAMoment.Enabled = True
		
	End Sub
	
	''' <summary>
	''' Returns the negation of element 1 of Exercise01Completed: True when that entry is False. The
	''' next two functions do the same for exercises 2 and 3.
	''' </summary>
	Private Function bTestAnswer_1() As Boolean
		
		If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise01Completed(1) Then
			bTestAnswer_1 = True
		Else
			bTestAnswer_1 = False
		End If
		
	End Function
	
	Private Function bTestAnswer_2() As Boolean
		
		If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise02Completed(1) Then
			bTestAnswer_2 = True
		Else
			bTestAnswer_2 = False
		End If
		
	End Function
	
	Private Function bTestAnswer_3() As Boolean
		
		If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise03Completed(1) Then
			bTestAnswer_3 = True
		Else
			bTestAnswer_3 = False
		End If
		
	End Function
	
	Private Sub btCancel_Click()
		
		Carriage = -1
		
	End Sub
	
	''' <summary>
	''' Disabling the timer first makes it fire once per enabling.
	''' </summary>
	Private Sub timDisplayResultsForAMoment_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles timDisplayResultsForAMoment.Tick
		
		
		timDisplayResultsForAMoment.Enabled = False
		
		Call BringDialogueIntoPlay()
		
	End Sub
	
	''' <summary>
	''' The pass check comes first. PassedExam is used when GameName equals a decoded constant, and
	''' PassedLearn otherwise. A pass exits early and leaves IsTestMode and FinalLevelCompleted
	''' untouched. Any other outcome resets both flags on either branch.
	''' </summary>
	Private Sub BringDialogueIntoPlay()
		
		_state.ShowingResults = False
		
		Call RefreshScreen()
		
		formState.MenuShown = False
		
		
		If Imaging.AppState.RoundState.GameName = StringDecoder.Decode("RQB4AGEAbQA=") Then
			If PassedExam() Then
				thisExercise.ClassifiedAsExpert = True
				Me.timHideProgressMessage.Enabled = True
				Call timCRaster()
				Exit Sub
			End If
		Else
			If PassedLearn() Then
				thisExercise.ClassifiedAsExpert = True
				Me.timHideProgressMessage.Enabled = True
				Call timCRaster()
				Exit Sub
			End If
		End If
		
		
		' This branch raises CashSetPointsReached, shows the expert message through
		' timHideExpertMessage, and plays the success sound when sounds are on.
		If (Imaging.AppState.RoundState.FinalLevelCompleted = True) Then
			thisExercise.CashSetPointsReached = True
			Me.timHideExpertMessage.Enabled = True
			
			Call timCRaster()
			If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.Decode("MQA=") Then
				Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.SuccessSound)
			End If
			
			Imaging.AppState.RoundState.IsTestMode = False
			Imaging.AppState.RoundState.FinalLevelCompleted = False
		Else
			Imaging.AppState.RoundState.IsTestMode = False
			Imaging.AppState.RoundState.FinalLevelCompleted = False
			
			' The right speaker stops its current sounds before the error sound plays, so the two
			' don't overlap.
			If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.Decode("MQA=") And Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.Decode("MQA=") Then
				
				Imaging.AppState.RightSpeaker.stopSounds()
				Imaging.AppState.RightSpeaker.playSound(Imaging.AppState.ErrorSound)
				
			End If
			' Only this outro path re-enables mnuMain.
			thisExercise.outro = True
			Call timCRaster()
			mnuMain.Enabled = True
			
		End If
	End Sub
	
	Private Sub Exercise1AnswerDone()
		
		' Rows 1 to 3 read as one sentence built from CorrectCount and QuestionCount.
		resultLine1.Caption = StringDecoder.Decode("WQBvAHUAIABhAG4AcwB3AGUAcgBlAGQAIAA=") & CStr(Imaging.AppState.RoundState.CorrectCount)
		resultLine2.Caption = StringDecoder.Decode("bwB1AHQAIABvAGYAIAA=") & CStr(Imaging.AppState.RoundState.QuestionCount) & StringDecoder.Decode("IABxAHUAZQBzAHQAaQBvAG4AcwA=")
		resultLine3.Caption = StringDecoder.Decode("YwBvAHIAcgBlAGMAdABsAHkALgA=")
		' FormatNumber gives two decimals with a leading zero, no parentheses and no digit
		' grouping. For example, 7 of 8 shows "87.50" followed by the decoded suffix.
		resultLine4.Caption = StringDecoder.Decode("PQAgAA==") & FormatNumber(CDbl(Imaging.AppState.RoundState.CorrectCount) / CDbl(Imaging.AppState.RoundState.QuestionCount) * 100, 2, TriState.True, TriState.False, TriState.False) & StringDecoder.Decode("JQA=")
		resultLine5.Caption = StringDecoder.Decode("VABpAG0AZQAgAHQAYQBrAGUAbgA6AA==")
		' Row 6 shows SecondsTaken with two decimals. Exercise 2 leaves this row blank.
		resultLine6.Caption = FormatNumber(Imaging.AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False) & StringDecoder.Decode("cwAuAA==")
		
		Dim iPercent As Double
		' The percentage is truncated, not rounded. For example, 7 of 8 is 87.5, which becomes 87
		' and position 2, and 99.9 never counts as 100. If N0TestQuestions is 0, or the score is
		' above it, no case matches and progressMark keeps its earlier value.
		iPercent = (CDbl(Imaging.AppState.RoundState.CorrectCount) / CDbl(Imaging.AppState.RoundState.QuestionCount)) * 100
		iPercent = Int(iPercent)
		
		Call playButtonSound()
		' progressMark runs from 0 (full marks) to 7 (below 40) and picks the sound played
		' below.
		Select Case iPercent
			Case Is = 100
				progressMark = 0
				' Only full marks call ApplyUnlockSelection. lookAtTheScore also runs, but only in
				' test mode.
				Call ApplyUnlockSelection()
				If Imaging.AppState.RoundState.IsTestMode Then
					Call lookAtTheScore()
				End If
			Case 90 To 99
				progressMark = 1
			Case 80 To 89
				progressMark = 2
			Case 70 To 79
				progressMark = 3
			Case 60 To 69
				progressMark = 4
			Case 50 To 59
				progressMark = 5
			Case 40 To 49
				progressMark = 6
			Case 0 To 39
				progressMark = 7
				
		End Select
		
		' The decoded second argument differs between the two exercise handlers, so
		' showProgressMark receives the mark, that exercise's name and the current level.
		Call showProgressMark(progressMark, StringDecoder.Decode("UwB5AGwAbABhAGIAbABlAHMA"), Imaging.AppState.RoundState.Level)
		
		resultLine1.Enabled = True
		resultLine2.Enabled = True
		resultLine3.Enabled = True
		resultLine4.Enabled = True
		resultLine5.Enabled = True
		resultLine6.Enabled = True
		
		resultLine1.BoxHeight = 60
		resultLine2.BoxHeight = 85
		resultLine3.BoxHeight = 110
		resultLine4.BoxHeight = 135
		resultLine5.BoxHeight = 160
		resultLine6.BoxHeight = 185
		
		_state.ShowingResults = True
		
		Call timCRaster()
		
		
		' NewRecord is not set in this method, so it reflects whatever set it earlier in the
		' round. In test mode the reload sound is skipped, but the records are still saved.
		If Imaging.AppState.RoundState.NewRecord Then
			If Not Imaging.AppState.RoundState.IsTestMode AndAlso Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.Decode("MQA=") Then
				Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ReloadSound)
			End If
			Call SaveRecords()
		End If
		
		Me.timDisplayResultsForAMoment.Enabled = True
		
	End Sub
	
	''' <summary>
	''' Mirrors Exercise1AnswerDone, except that rows 5 and 6 are enabled with empty captions and
	''' showProgressMark receives a different decoded name.
	''' </summary>
	Private Sub Exercise2AnswerDone()
		
		resultLine1.Caption = StringDecoder.Decode("WQBvAHUAIABhAG4AcwB3AGUAcgBlAGQAIAA=") & CStr(Imaging.AppState.RoundState.CorrectCount)
		resultLine2.Caption = StringDecoder.Decode("bwB1AHQAIABvAGYAIAA=") & CStr(Imaging.AppState.RoundState.QuestionCount) & StringDecoder.Decode("IABxAHUAZQBzAHQAaQBvAG4AcwA=")
		resultLine3.Caption = StringDecoder.Decode("YwBvAHIAcgBlAGMAdABsAHkALgA=")
		resultLine4.Caption = StringDecoder.Decode("PQAgAA==") & FormatNumber(CDbl(Imaging.AppState.RoundState.CorrectCount) / CDbl(Imaging.AppState.RoundState.QuestionCount) * 100, 2, TriState.True, TriState.False, TriState.False) & StringDecoder.Decode("JQA=")
		resultLine5.Caption = ""
		resultLine6.Caption = ""
		
		Dim iPercent As Double
		iPercent = (CDbl(Imaging.AppState.RoundState.CorrectCount) / CDbl(Imaging.AppState.RoundState.QuestionCount)) * 100
		' The value is truncated here as in exercise 1. For example, 3 of 7 gives 42.857, which
		' becomes 42 and progressMark 6.
		iPercent = Int(iPercent)
		
		Call playButtonSound()
		Select Case iPercent
			Case Is = 100
				progressMark = 0
				Call ApplyUnlockSelection()
				If Imaging.AppState.RoundState.IsTestMode Then
					Call lookAtTheScore()
				End If
			Case 90 To 99
				progressMark = 1
			Case 80 To 89
				progressMark = 2
			Case 70 To 79
				progressMark = 3
			Case 60 To 69
				progressMark = 4
			Case 50 To 59
				progressMark = 5
			Case 40 To 49
				progressMark = 6
			Case 0 To 39
				progressMark = 7
				
		End Select
		
		Call showProgressMark(progressMark, StringDecoder.Decode("UwBjAGgAbwBvAGwAQgB1AHMA"), Imaging.AppState.RoundState.Level)
		
		resultLine1.Enabled = True
		resultLine2.Enabled = True
		resultLine3.Enabled = True
		resultLine4.Enabled = True
		resultLine5.Enabled = True
		resultLine6.Enabled = True
		
		resultLine1.BoxHeight = 60
		resultLine2.BoxHeight = 85
		resultLine3.BoxHeight = 110
		resultLine4.BoxHeight = 135
		resultLine5.BoxHeight = 160
		resultLine6.BoxHeight = 185
		
		_state.ShowingResults = True
		
		Call timCRaster()
		
		
		' Same save rule as exercise 1: the sound depends on test mode, the save does not.
		If Imaging.AppState.RoundState.NewRecord Then
			If Not Imaging.AppState.RoundState.IsTestMode AndAlso Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.Decode("MQA=") Then
				Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ReloadSound)
			End If
			Call SaveRecords()
		End If
		
		' Starts the same delay as the other handlers, which leads to BringDialogueIntoPlay.
		Me.timDisplayResultsForAMoment.Enabled = True
		
	End Sub
End Class
End Namespace
