' StartGame clears the three formState flags, then matches Games.Selected against a chain of
' decoded strings. Each ordinary match sets Player.Activity to another decoded string and shows
' that game's form through its DefInstance. The exam case first resets the Exam fields, then uses
' Exam.Kind to pick a time limit, a starting form and the Games.Current value before enabling
' timExamMode. If nothing matches, the only effect is the cleared flags.
Imports GameState
Imports TextCoding.TextDecoder

Namespace BrainSchool
Partial Public Class frmBrainSchool
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Holds the MenuShown, HelpShown and OptionsShown flags, which StartGame resets on every call.
	''' </summary>
	Private formState As FormState
	
	Private Sub StartGame()
		' These flags are cleared before the selection is checked, so they stay cleared even when
		' Games.Selected matches no case.
		formState.MenuShown = False
		formState.HelpShown = False
		formState.OptionsShown = False
		' VB evaluates the Case expressions in order, decoding each one until a match is found,
		' and only the first matching branch runs.
		Select Case Games.Selected
			Case Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
				' RUNNING GAMES
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBTAGkAbQBwAGwAZQBTAHUAbQBzAA==")
				' Only the game form is shown here; this form is not hidden or closed by this
				' method.
				frmSimpleSums.DefInstance.Show()
			Case Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBTAGgAYQBwAGUATQBhAHQAaABzAA==")
				frmShapeMaths.DefInstance.Show()
			Case Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBOAHUAbQBiAGUAcgBQAGEAdAB0AGUAcgBuAHMA")
				frmNumberPatterns.DefInstance.Show()
			Case Decode("VABUAGEAYgBsAGUAcwA=")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBUAFQAYQBiAGwAZQBzAA==")
				frmTTables.DefInstance.Show()
			Case Decode("TQBhAHoAZQBDAHIAYQB6AGUA")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBNAGEAegBlAEMAcgBhAHoAZQA=")
				frmMaze.DefInstance.Show()
			Case Decode("TQBhAGcAaQBjAEgAYQB0AHMA")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBNAGEAZwBpAGMASABhAHQAcwA=")
				frmMagicHats.DefInstance.Show()
			Case Decode("VAB3AGkAbgBzAA==")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBUAHcAaQBuAHMA")
				frmTwins.DefInstance.Show()
			Case Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBQAGwAYQBzAHQAaQBjAFAAdQB6AHoAbABlAA==")
				frmPlasticPuzzle.DefInstance.Show()
			Case Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBXAG8AcgBkAHMAdwBvAHIAdABoAA==")
				frmWordsworth.DefInstance.Show()
			Case Decode("QgBsAG8AYwBrAHMA")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBCAGwAbwBjAGsAcwA=")
				frmBlocks.DefInstance.Show()
			Case Decode("SwBhAGsAdQByAG8A")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBLAGEAawB1AHIAbwA=")
				frmKakuro.DefInstance.Show()
			Case Decode("UwB1AEQAbwBrAHUA")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBTAHUARABvAGsAdQA=")
				frmSuDoku.DefInstance.Show()
			Case Decode("SABlAGEAdgBpAGUAcwB0AA==")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBIAGUAYQB2AGkAZQBzAHQA")
				frmHeaviest.DefInstance.Show()
			Case Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBQAGEAcABlAHIAUAB1AHoAegBsAGUA")
				frmPaperPuzzle.DefInstance.Show()
			Case Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBSAG8AbQBhAG4ASABpAHMAdABvAHIAeQA=")
				frmRomanHistory.DefInstance.Show()
			Case Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBDAGwAYQBzAHMAUgBlAGcAaQBzAHQAZQByAA==")
				frmClassRegister.DefInstance.Show()
			Case Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
				' From here on, Player.Activity is set to the same encoded string as the Case
				' label, unlike the branches above, where the two strings differ.
				Player.Activity = Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
				frmSchoolTrip.DefInstance.Show()
			Case Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
				Player.Activity = Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
				frmMusicLessons.DefInstance.Show()
			Case Decode("UwB5AGwAbABhAGIAbABlAHMA")
				Player.Activity = Decode("UwB5AGwAbABhAGIAbABlAHMA")
				frmSyllables.DefInstance.Show()
			Case Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
				Player.Activity = Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
				frmSchoolBus.DefInstance.Show()
			Case Decode("RQB4AGEAbQA=")
				Player.Activity = Decode("UABsAGEAeQBpAG4AZwBFAHgAYQBtAHMA")
				' These exam fields are reset before Exam.Kind is checked, so they apply even when
				' Kind is outside 1 to 4, in which case no form is shown and the timer is left
				' unchanged.
				Exam.Finished = False
				Exam.Level = 3
				Exam.Score = 0
				Exam.Running = True
				Select Case Exam.Kind
					Case 1 ' simple sums
						' Each kind sets its own limit: 120 for kind 1, 180 for kinds 2 and 3, and
						' 500 for kind 4.
						ExamTimeLeft = 120
						frmSimpleSums.DefInstance.Show()
						' Games.Current gets the same encoded string as the matching game case
						' above, while Games.Selected keeps the exam value.
						Games.Current = Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
						' The timer is enabled last, after the form is shown and Games.Current and
						' ExamTimeLeft are set.
						timExamMode.Enabled = True
					Case 2 ' blocks
						ExamTimeLeft = 180
						frmBlocks.DefInstance.Show()
						Games.Current = Decode("QgBsAG8AYwBrAHMA")
						timExamMode.Enabled = True
					Case 3 ' number patterns
						ExamTimeLeft = 180
						frmNumberPatterns.DefInstance.Show()
						Games.Current = Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
						timExamMode.Enabled = True
					' Kind 4 starts on the same form and Games.Current value as kind 1 but has the
					' largest time limit.
					Case 4 ' all games
						ExamTimeLeft = 500
						frmSimpleSums.DefInstance.Show()
						Games.Current = Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
						timExamMode.Enabled = True
				End Select
		End Select
	End Sub
	
End Class
End Namespace
