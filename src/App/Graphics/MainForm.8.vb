Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records the finished level of the current activity in the entry LanguageTables(RowCount). It
    ''' marks that level completed, unlocks the next level for levels 1 to 4, sets the two result
    ''' flags in LayoutInfo, and then refreshes the menu. Each activity reads its own
    ''' ActivityNLevel, so the level for the activity being played must be set before this runs.
    ''' Running it twice for the same level does no harm: completed and unlocked entries only ever
    ''' go from False to True, and the second run leaves NewlyCompleted False.
    ''' </summary>
    Private Sub ApplyUnlockSelection()
        ' Both flags are cleared first so they describe only this call. Without the reset, a True
        ' left over from an earlier level would still be read after a replayed level, or after a
        ' call where nothing below matched.
        Imaging.AppState.LayoutInfo.FinalLevelCompleted = False
        ' NewlyCompleted turns True only when a level goes from not completed to completed during
        ' this call.
        Imaging.AppState.LayoutInfo.NewlyCompleted = False

        ' Only the first Case whose decoded string equals CurrentActivity runs. The Case
        ' expressions are evaluated in order until one matches, so the decoding is repeated on
        ' every call. An activity that matches no Case changes no progress, leaves both flags
        ' False, and still reaches RefreshMenu.
        Select Case Imaging.AppState.LayoutInfo.CurrentActivity

            Case StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
                ' Level values outside 1 to 5, such as 0 or 6, match no Case and are ignored in
                ' the same way, with both flags left False.
                Select Case Imaging.AppState.LayoutInfo.Activity1Level
                    ' Completed is indexed directly by the level number, so the array must reach
                    ' index 5. Index 0 is never written here.
                    Case 1, 2, 3, 4

                        ' The test must come before the write on the next lines. If the order were
                        ' reversed, the level would always look already completed and
                        ' NewlyCompleted would never be set.
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity1Completed(Imaging.AppState.LayoutInfo.Activity1Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity1Completed(Imaging.AppState.LayoutInfo.Activity1Level) = True
                        End If

                        ' Unlocking runs even when the level was completed earlier, so replaying a
                        ' level sets the next unlock again. Example: finishing level 2 sets
                        ' Activity1Unlocked(3), and finishing level 4 sets Activity1Unlocked(5),
                        ' so Unlocked needs indexes 2 to 5.
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity1Unlocked(Imaging.AppState.LayoutInfo.Activity1Level + 1) = True
                    ' Level 5 is the last level. Nothing past it is unlocked, so no index 6 is
                    ' ever touched.
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity1Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity1Completed(5) = True
                            ' FinalLevelCompleted is set only inside the first-time branch, so
                            ' replaying level 5 after it is done leaves the flag False. It is
                            ' never set for levels 1 to 4.
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            ' This Case and each one after it repeat the same steps using the activity's own
            ' Level, Completed and Unlocked members. A change to the rule has to be made in all
            ' twenty blocks. Each block must keep to the members of its own number, because mixing
            ' them would record progress against a different activity.
            Case StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")
                Select Case Imaging.AppState.LayoutInfo.Activity2Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity2Completed(Imaging.AppState.LayoutInfo.Activity2Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity2Completed(Imaging.AppState.LayoutInfo.Activity2Level) = True
                        End If

                        ' Example: finishing level 1 sets Activity2Unlocked(2).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity2Unlocked(Imaging.AppState.LayoutInfo.Activity2Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity2Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity2Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA==")
                Select Case Imaging.AppState.LayoutInfo.Activity3Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity3Completed(Imaging.AppState.LayoutInfo.Activity3Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity3Completed(Imaging.AppState.LayoutInfo.Activity3Level) = True
                        End If

                        ' Example: finishing level 3 sets Activity3Unlocked(4).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity3Unlocked(Imaging.AppState.LayoutInfo.Activity3Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity3Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity3Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")
                Select Case Imaging.AppState.LayoutInfo.Activity4Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity4Completed(Imaging.AppState.LayoutInfo.Activity4Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity4Completed(Imaging.AppState.LayoutInfo.Activity4Level) = True
                        End If

                        ' Example: finishing level 4 sets Activity4Unlocked(5), the highest index
                        ' unlocked.
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity4Unlocked(Imaging.AppState.LayoutInfo.Activity4Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity4Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity4Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA")
                Select Case Imaging.AppState.LayoutInfo.Activity5Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity5Completed(Imaging.AppState.LayoutInfo.Activity5Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity5Completed(Imaging.AppState.LayoutInfo.Activity5Level) = True
                        End If

                        ' Runs on replays too, so Activity5Unlocked(Level + 1) is True after any
                        ' finish of levels 1 to 4.
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity5Unlocked(Imaging.AppState.LayoutInfo.Activity5Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity5Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity5Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA==")
                Select Case Imaging.AppState.LayoutInfo.Activity6Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity6Completed(Imaging.AppState.LayoutInfo.Activity6Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity6Completed(Imaging.AppState.LayoutInfo.Activity6Level) = True
                        End If

                        ' Example: finishing level 2 sets Activity6Unlocked(3).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity6Unlocked(Imaging.AppState.LayoutInfo.Activity6Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity6Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity6Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA=")
                Select Case Imaging.AppState.LayoutInfo.Activity7Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity7Completed(Imaging.AppState.LayoutInfo.Activity7Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity7Completed(Imaging.AppState.LayoutInfo.Activity7Level) = True
                        End If

                        ' Example: finishing level 1 sets Activity7Unlocked(2).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity7Unlocked(Imaging.AppState.LayoutInfo.Activity7Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity7Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity7Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA")
                Select Case Imaging.AppState.LayoutInfo.Activity8Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity8Completed(Imaging.AppState.LayoutInfo.Activity8Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity8Completed(Imaging.AppState.LayoutInfo.Activity8Level) = True
                        End If

                        ' Example: finishing level 3 sets Activity8Unlocked(4).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity8Unlocked(Imaging.AppState.LayoutInfo.Activity8Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity8Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity8Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA")
                Select Case Imaging.AppState.LayoutInfo.Activity9Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity9Completed(Imaging.AppState.LayoutInfo.Activity9Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity9Completed(Imaging.AppState.LayoutInfo.Activity9Level) = True
                        End If

                        ' Example: finishing level 4 sets Activity9Unlocked(5).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity9Unlocked(Imaging.AppState.LayoutInfo.Activity9Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity9Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity9Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")
                Select Case Imaging.AppState.LayoutInfo.Activity10Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity10Completed(Imaging.AppState.LayoutInfo.Activity10Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity10Completed(Imaging.AppState.LayoutInfo.Activity10Level) = True
                        End If

                        ' Example: finishing level 2 sets Activity10Unlocked(3).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity10Unlocked(Imaging.AppState.LayoutInfo.Activity10Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity10Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity10Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
                Select Case Imaging.AppState.LayoutInfo.Activity11Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity11Completed(Imaging.AppState.LayoutInfo.Activity11Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity11Completed(Imaging.AppState.LayoutInfo.Activity11Level) = True
                        End If

                        ' Example: finishing level 1 sets Activity11Unlocked(2).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity11Unlocked(Imaging.AppState.LayoutInfo.Activity11Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity11Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity11Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A")
                Select Case Imaging.AppState.LayoutInfo.Activity12Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity12Completed(Imaging.AppState.LayoutInfo.Activity12Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity12Completed(Imaging.AppState.LayoutInfo.Activity12Level) = True
                        End If

                        ' Example: finishing level 3 sets Activity12Unlocked(4).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity12Unlocked(Imaging.AppState.LayoutInfo.Activity12Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity12Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity12Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA")
                Select Case Imaging.AppState.LayoutInfo.Activity13Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity13Completed(Imaging.AppState.LayoutInfo.Activity13Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity13Completed(Imaging.AppState.LayoutInfo.Activity13Level) = True
                        End If

                        ' Example: finishing level 4 sets Activity13Unlocked(5).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity13Unlocked(Imaging.AppState.LayoutInfo.Activity13Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity13Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity13Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")
                Select Case Imaging.AppState.LayoutInfo.Activity14Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity14Completed(Imaging.AppState.LayoutInfo.Activity14Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity14Completed(Imaging.AppState.LayoutInfo.Activity14Level) = True
                        End If

                        ' Example: finishing level 2 sets Activity14Unlocked(3).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity14Unlocked(Imaging.AppState.LayoutInfo.Activity14Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity14Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity14Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")
                Select Case Imaging.AppState.LayoutInfo.Activity15Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity15Completed(Imaging.AppState.LayoutInfo.Activity15Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity15Completed(Imaging.AppState.LayoutInfo.Activity15Level) = True
                        End If

                        ' Example: finishing level 1 sets Activity15Unlocked(2).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity15Unlocked(Imaging.AppState.LayoutInfo.Activity15Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity15Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity15Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")
                Select Case Imaging.AppState.LayoutInfo.Activity16Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity16Completed(Imaging.AppState.LayoutInfo.Activity16Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity16Completed(Imaging.AppState.LayoutInfo.Activity16Level) = True
                        End If

                        ' Example: finishing level 3 sets Activity16Unlocked(4).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity16Unlocked(Imaging.AppState.LayoutInfo.Activity16Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity16Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity16Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
                Select Case Imaging.AppState.LayoutInfo.Activity17Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity17Completed(Imaging.AppState.LayoutInfo.Activity17Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity17Completed(Imaging.AppState.LayoutInfo.Activity17Level) = True
                        End If

                        ' Example: finishing level 4 sets Activity17Unlocked(5).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity17Unlocked(Imaging.AppState.LayoutInfo.Activity17Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity17Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity17Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
                Select Case Imaging.AppState.LayoutInfo.Activity18Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity18Completed(Imaging.AppState.LayoutInfo.Activity18Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity18Completed(Imaging.AppState.LayoutInfo.Activity18Level) = True
                        End If

                        ' Example: finishing level 2 sets Activity18Unlocked(3).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity18Unlocked(Imaging.AppState.LayoutInfo.Activity18Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity18Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity18Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA")
                Select Case Imaging.AppState.LayoutInfo.Activity19Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity19Completed(Imaging.AppState.LayoutInfo.Activity19Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity19Completed(Imaging.AppState.LayoutInfo.Activity19Level) = True
                        End If

                        ' Example: finishing level 1 sets Activity19Unlocked(2).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity19Unlocked(Imaging.AppState.LayoutInfo.Activity19Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity19Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity19Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If
                End Select

            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
                Select Case Imaging.AppState.LayoutInfo.Activity20Level
                    Case 1, 2, 3, 4

                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity20Completed(Imaging.AppState.LayoutInfo.Activity20Level) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity20Completed(Imaging.AppState.LayoutInfo.Activity20Level) = True
                        End If

                        ' Example: finishing level 3 sets Activity20Unlocked(4).
                        Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity20Unlocked(Imaging.AppState.LayoutInfo.Activity20Level + 1) = True
                    Case 5
                        If Not Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity20Completed(5) Then
                            Imaging.AppState.LayoutInfo.NewlyCompleted = True
                            Imaging.AppState.LanguageTables(Imaging.AppState.RowCount).Activity20Completed(5) = True
                            Imaging.AppState.LayoutInfo.FinalLevelCompleted = True
                        End If

                End Select

        End Select

        ' Called on every path, including when no activity or level matched. It comes after all
        ' writes so the menu reads the updated tables and flags.
        Call RefreshMenu()

    End Sub

End Class
End Namespace
