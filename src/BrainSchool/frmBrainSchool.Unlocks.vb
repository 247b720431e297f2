' Records a pupil's progress when an activity level is finished. It picks the activity by
' comparing RoundState.GameName with decoded strings, marks the played level in that activity's
' Completed array inside PupilRecords(CurrentPupil), and opens the next level in the matching
' Unlocked array. It reports the outcome through RoundState.NewlyCompleted and
' RoundState.FinalLevelCompleted. All state lives in the shared Imaging.AppState object, so
' GameName, Level and CurrentPupil must hold the round's values before ApplyUnlockSelection runs.
' The activity branches differ only in the string they match and the pair of arrays they write,
' and RefreshMenu is called last, after every write.
Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records the finished level of the current activity in the entry PupilRecords(CurrentPupil). It
    ''' marks that level completed, unlocks the next level for levels 1 to 4, sets the two result
    ''' flags in RoundState, and then refreshes the menu. Every activity reads RoundState.Level, so
    ''' the level being played must be set before this runs.
    ''' Running it twice for the same level does no harm: completed and unlocked entries only ever
    ''' go from False to True, and the second run leaves NewlyCompleted False.
    ''' </summary>
    Private Sub ApplyUnlockSelection()
        ' Both flags are cleared before any branch runs, and the branches only ever set them to
        ' True. So a call that matches no activity, or has a Level outside 1 to 5, reports False
        ' for both instead of keeping the previous round's values.
        Imaging.AppState.RoundState.FinalLevelCompleted = False
        ' The two flags are shared by every activity, so a caller that needs them must read them
        ' before the next call clears them again.
        Imaging.AppState.RoundState.NewlyCompleted = False

        ' Select Case tests its Case expressions in order and stops at the first match. Because
        ' each Case calls Decode, a GameName that matches a later branch costs one Decode call for
        ' each earlier branch. If no branch matches, no pupil data changes and control goes
        ' straight to RefreshMenu.
        Select Case Imaging.AppState.RoundState.GameName

            ' This branch reads and writes only Exercise03Completed and Exercise03Unlocked.
            ' GameName must equal the decoded text under the project's Option Compare setting for
            ' this branch to run.
            Case StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
                ' Level picks between two paths. Levels 1 to 4 complete and unlock, and level 5
                ' completes the last level. Any other value, such as 0 or 6, matches neither Case,
                ' so nothing is recorded and both flags stay False.
                Select Case Imaging.AppState.RoundState.Level
                    ' Completed is indexed by Level directly, so across both Cases each Completed
                    ' array is used at indexes 1 to 5. Unlocked is used only at Level + 1, which
                    ' gives indexes 2 to 5.
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise03Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            ' After this write the entry stays True, so on later runs for this
                            ' level the If is skipped and only the unlock below runs again.
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise03Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Unlocking runs even when the level was completed earlier, so replaying a
                        ' level sets the next unlock again. Example: finishing level 2 sets
                        ' Exercise03Unlocked(3), and finishing level 4 sets Exercise03Unlocked(5),
                        ' so Unlocked needs indexes 2 to 5.
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise03Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Level 5 writes no Unlocked entry because no level follows it. The highest
                    ' unlock, index 5, comes from finishing level 4.
                    Case 5
                        ' The literal 5 gives the same index as RoundState.Level here, because
                        ' this Case only runs when Level equals 5.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise03Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise03Completed(5) = True
                            ' FinalLevelCompleted is set inside the If, so it is True only on the
                            ' first finish of level 5. A replay of level 5 leaves both flags
                            ' False.
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise05Completed and Exercise05Unlocked. It follows the same
            ' steps as the branch above, and the other activities' arrays are untouched.
            Case StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' The check and the write both use the same Level value. Example: Level 4
                        ' with Exercise05Completed(4) False sets NewlyCompleted and then
                        ' Completed(4).
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise05Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise05Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 1 sets Exercise05Unlocked(2).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise05Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' On the last-level path, both flags end True together only on the first
                    ' finish. Example: Exercise05Completed(5) False, so NewlyCompleted,
                    ' Completed(5) and FinalLevelCompleted are all set.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise05Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise05Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch writes Exercise02Completed and Exercise02Unlocked for the current pupil
            ' only. Other entries of PupilRecords are never touched by this method.
            Case StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA==")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' A level can be unlocked without being completed. Finishing level 3 sets
                        ' Exercise02Unlocked(4) while Exercise02Completed(4) stays False until
                        ' level 4 itself is finished.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise02Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise02Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 3 sets Exercise02Unlocked(4).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise02Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' No Unlocked write happens for level 5, so Exercise02Unlocked is never
                    ' written at an index above 5.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise02Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise02Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise04Completed and Exercise04Unlocked, with the same order of
            ' test, mark and unlock.
            Case StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' NewlyCompleted depends only on this entry's earlier value, not on the
                        ' other levels. Finishing level 2 before level 1 still reports True.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise04Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise04Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 4 sets Exercise04Unlocked(5), the highest index
                        ' unlocked.
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise04Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Completing level 5 does not require levels 1 to 4 to be marked Completed.
                    ' The method checks only Exercise04Completed(5).
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise04Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise04Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise01Completed and Exercise01Unlocked.
            Case StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise01Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise01Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Runs on replays too, so Exercise01Unlocked(Level + 1) is True after any
                        ' finish of levels 1 to 4.
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise01Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Example trace for a replay: Level 5 with Exercise01Completed(5) already True
                    ' skips the If, so the call changes no data and reports False for both flags.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise01Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise01Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise09Completed and Exercise09Unlocked.
            Case StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA==")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' Level is read from RoundState on every access in this block, so the
                        ' check, the mark and the unlock all use the value present at call time.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise09Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise09Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 2 sets Exercise09Unlocked(3).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise09Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' For this activity, as for the others, FinalLevelCompleted can only be set on
                    ' this Level 5 path, never from levels 1 to 4.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise09Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise09Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise06Completed and Exercise06Unlocked.
            Case StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA=")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' After the first finish of a level, this test is False on every later
                        ' run, so NewlyCompleted marks a pupil's first success only once per
                        ' level.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise06Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise06Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 1 sets Exercise06Unlocked(2).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise06Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Level 5 of this activity sets the final flag the same way, only when
                    ' Exercise06Completed(5) was False before this call.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise06Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise06Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise07Completed and Exercise07Unlocked.
            Case StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' The If only guards the completion mark and NewlyCompleted. The unlock
                        ' after it runs whether or not this test passes.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise07Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise07Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 3 sets Exercise07Unlocked(4).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise07Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Example: first finish of level 5 gives NewlyCompleted True and
                    ' FinalLevelCompleted True. A finish of level 4 gives at most NewlyCompleted
                    ' True.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise07Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise07Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise20Completed and Exercise20Unlocked.
            Case StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' The same Level value is used to index both Exercise20Completed and
                        ' Exercise20Unlocked, one apart, so the two arrays move together level by
                        ' level.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise20Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise20Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 4 sets Exercise20Unlocked(5).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise20Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Only Exercise20Completed(5) is checked here, and Exercise20Unlocked is left
                    ' as it was.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise20Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise20Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise15Completed and Exercise15Unlocked.
            Case StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' Example: Level 2 already completed, so the If is skipped and
                        ' NewlyCompleted stays False, but Exercise15Unlocked(3) is still set
                        ' below.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise15Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise15Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 2 sets Exercise15Unlocked(3).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise15Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Finishing level 5 for this activity records completion and the final flag,
                    ' and opens nothing further.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise15Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise15Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise14Completed and Exercise14Unlocked.
            Case StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise14Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise14Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 1 sets Exercise14Unlocked(2).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise14Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' The final-level flag for this activity is set only alongside NewlyCompleted,
                    ' inside the first-finish test.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise14Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise14Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise18Completed and Exercise18Unlocked.
            Case StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' A pupil's Completed entries only go from False to True here. Nothing in
                        ' this method clears them.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise18Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise18Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 3 sets Exercise18Unlocked(4).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise18Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Example: Exercise18Completed(5) False before the call gives Completed(5)
                    ' True, NewlyCompleted True and FinalLevelCompleted True afterwards.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise18Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise18Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise19Completed and Exercise19Unlocked.
            Case StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' CurrentPupil is read afresh for each PupilRecords access, so it must
                        ' point at the intended pupil throughout the call.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise19Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise19Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 4 sets Exercise19Unlocked(5).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise19Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Replaying level 5 here, like elsewhere, writes nothing and leaves both flags
                    ' False.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise19Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise19Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise10Completed and Exercise10Unlocked.
            Case StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' Example: Level 3, first finish, gives Exercise10Completed(3) True and
                        ' NewlyCompleted True, then Exercise10Unlocked(4) True.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise10Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise10Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 2 sets Exercise10Unlocked(3).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise10Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' The level 5 path has no unlock step, so the last index written in
                    ' Exercise10Unlocked stays 5.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise10Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise10Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise16Completed and Exercise16Unlocked.
            Case StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' NewlyCompleted is set before the entry is marked, because the test above
                        ' must see the old value.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise16Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise16Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 1 sets Exercise16Unlocked(2).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise16Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' For this activity, FinalLevelCompleted is True only when this call is the
                    ' first to mark Exercise16Completed(5).
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise16Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise16Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise08Completed and Exercise08Unlocked.
            Case StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' Example: Level 4, first finish, gives Exercise08Completed(4) True and
                        ' NewlyCompleted True, then Exercise08Unlocked(5) True.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise08Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise08Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 3 sets Exercise08Unlocked(4).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise08Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Level 5 for this activity follows the same first-finish rule, with no
                    ' unlock.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise08Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise08Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise11Completed and Exercise11Unlocked.
            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' The flags are set only on a change. Marking an entry that is already
                        ' True is skipped entirely, including NewlyCompleted.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise11Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise11Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 4 sets Exercise11Unlocked(5).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise11Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Only the level 5 entry of Exercise11Completed is checked and written on this
                    ' path.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise11Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise11Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise17Completed and Exercise17Unlocked.
            Case StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' The check, the mark and the flag for this activity touch only the
                        ' current level's entry. Other levels' entries are unchanged.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise17Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise17Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 2 sets Exercise17Unlocked(3).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise17Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise17Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise17Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This branch uses Exercise13Completed and Exercise13Unlocked.
            Case StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise13Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise13Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 1 sets Exercise13Unlocked(2).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise13Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' First completion of level 5 for this activity is the only way its final flag
                    ' becomes True.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise13Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise13Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If
                End Select

            ' This is the last branch tested, and it uses Exercise12Completed and
            ' Exercise12Unlocked. A GameName that reaches it has been compared with every earlier
            ' Case first.
            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
                Select Case Imaging.AppState.RoundState.Level
                    Case 1, 2, 3, 4

                        ' Example: Level 3, first finish, gives Exercise12Completed(3) True and
                        ' NewlyCompleted True, then Exercise12Unlocked(4) True.
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise12Completed(Imaging.AppState.RoundState.Level) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise12Completed(Imaging.AppState.RoundState.Level) = True
                        End If

                        ' Example: finishing level 3 sets Exercise12Unlocked(4).
                        Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise12Unlocked(Imaging.AppState.RoundState.Level + 1) = True
                    ' Level 5 for this last activity records completion and the final flag only on
                    ' the first finish, like every other branch.
                    Case 5
                        If Not Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise12Completed(5) Then
                            Imaging.AppState.RoundState.NewlyCompleted = True
                            Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise12Completed(5) = True
                            Imaging.AppState.RoundState.FinalLevelCompleted = True
                        End If

                End Select

        End Select

        ' RefreshMenu runs after all writes, on every path, including when no branch matched.
        ' Whatever it reads from PupilRecords therefore already includes any level completed or
        ' opened by this call.
        Call RefreshMenu()

    End Sub

End Class
End Namespace
