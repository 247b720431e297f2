Imports System.Drawing.Color
Imports System.Math
Imports Imaging
Imports StringDecoder

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region " Code Modified "

    ''' <summary>
    ''' Compares the round just finished with the stored best for the current game and mode, and
    ''' updates the record in LanguageTables(AppState.RowCount). Each stored value is either the
    ''' marker string tested below or number text that CInt and CDbl must parse back, and any other
    ''' text makes those conversions throw. NewRecord is only ever set to True here and never
    ''' cleared, so a True left from an earlier round stays True unless it is cleared elsewhere.
    ''' </summary>
    Private Sub UpdateBestScores()
        PrepareResults()
        ' A game name that matches no case leaves every record and NewRecord unchanged.
        Select Case AppState.RoundState.GameName
            ' Level game: a higher level wins, and on an equal level a lower time wins. The level
            ' and its time are always written together, so the stored time belongs to the stored
            ' level.
            Case TextCodec.Decode("QgBsAG8AYwBrAHMA")
                ' A slot that still holds the marker takes the round's values as they are, even
                ' level 0. It does not flag a new record, because a first result has nothing to
                ' beat.
                If AppState.LanguageTables(AppState.RowCount).Game1Levels(AppState.RoundState.Game1Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game1Levels(AppState.RoundState.Game1Mode) = CStr(AppState.RoundState.Game1Level)
                    ' Two decimals with a leading zero, no parentheses and no digit grouping. For
                    ' example, 0.456 gives 0.46 and 1234.5 gives 1234.50 with no group separator.
                    ' Leaving grouping off keeps the text readable by CDbl below under the same
                    ' culture.
                    AppState.LanguageTables(AppState.RowCount).Game1Times(AppState.RoundState.Game1Mode) = FormatNumber(AppState.RoundState.Game1Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    ' Strictly greater: reaching the same level again does not count here, but it
                    ' may still win on time in the check below.
                    If AppState.RoundState.Game1Level > CInt(AppState.LanguageTables(AppState.RowCount).Game1Levels(AppState.RoundState.Game1Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game1Levels(AppState.RoundState.Game1Mode) = CStr(AppState.RoundState.Game1Level)
                        AppState.LanguageTables(AppState.RowCount).Game1Times(AppState.RoundState.Game1Mode) = FormatNumber(AppState.RoundState.Game1Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    ' This runs after the raise above. After a new level it therefore compares
                    ' against the time just written, and at most rewrites the same two-decimal
                    ' value. Because of the Level > 0 guard, a round that ended at level 0 never
                    ' replaces a stored time.
                    If AppState.RoundState.Game1Level = CInt(AppState.LanguageTables(AppState.RowCount).Game1Levels(AppState.RoundState.Game1Mode)) And AppState.RoundState.Game1Level > 0 Then
                        ' Strictly lower, against a time already rounded to two decimals. For
                        ' example, 12.344 against a stored 12.34 does not count, while 12.33 does.
                        If AppState.RoundState.Game1Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game1Times(AppState.RoundState.Game1Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game1Times(AppState.RoundState.Game1Mode) = FormatNumber(AppState.RoundState.Game1Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same rules as the first level game: first fill unflagged, level first, then time on
            ' an equal level above 0.
            Case TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
                If AppState.LanguageTables(AppState.RowCount).Game2Levels(AppState.RoundState.Game2Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game2Levels(AppState.RoundState.Game2Mode) = CStr(AppState.RoundState.Game2Level)
                    AppState.LanguageTables(AppState.RowCount).Game2Times(AppState.RoundState.Game2Mode) = FormatNumber(AppState.RoundState.Game2Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Game2Level > CInt(AppState.LanguageTables(AppState.RowCount).Game2Levels(AppState.RoundState.Game2Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game2Levels(AppState.RoundState.Game2Mode) = CStr(AppState.RoundState.Game2Level)
                        AppState.LanguageTables(AppState.RowCount).Game2Times(AppState.RoundState.Game2Mode) = FormatNumber(AppState.RoundState.Game2Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Game2Level = CInt(AppState.LanguageTables(AppState.RowCount).Game2Levels(AppState.RoundState.Game2Mode)) And AppState.RoundState.Game2Level > 0 Then
                        If AppState.RoundState.Game2Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game2Times(AppState.RoundState.Game2Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game2Times(AppState.RoundState.Game2Mode) = FormatNumber(AppState.RoundState.Game2Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rules and level 0 guard as the first level game.
            Case TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")
                If AppState.LanguageTables(AppState.RowCount).Game3Levels(AppState.RoundState.Game3Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game3Levels(AppState.RoundState.Game3Mode) = CStr(AppState.RoundState.Game3Level)
                    AppState.LanguageTables(AppState.RowCount).Game3Times(AppState.RoundState.Game3Mode) = FormatNumber(AppState.RoundState.Game3Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Game3Level > CInt(AppState.LanguageTables(AppState.RowCount).Game3Levels(AppState.RoundState.Game3Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game3Levels(AppState.RoundState.Game3Mode) = CStr(AppState.RoundState.Game3Level)
                        AppState.LanguageTables(AppState.RowCount).Game3Times(AppState.RoundState.Game3Mode) = FormatNumber(AppState.RoundState.Game3Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Game3Level = CInt(AppState.LanguageTables(AppState.RowCount).Game3Levels(AppState.RoundState.Game3Mode)) And AppState.RoundState.Game3Level > 0 Then
                        If AppState.RoundState.Game3Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game3Times(AppState.RoundState.Game3Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game3Times(AppState.RoundState.Game3Mode) = FormatNumber(AppState.RoundState.Game3Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rules and level 0 guard as the first level game.
            Case TextCodec.Decode("VABUAGEAYgBsAGUAcwA=")
                If AppState.LanguageTables(AppState.RowCount).Game4Levels(AppState.RoundState.Game4Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game4Levels(AppState.RoundState.Game4Mode) = CStr(AppState.RoundState.Game4Level)
                    AppState.LanguageTables(AppState.RowCount).Game4Times(AppState.RoundState.Game4Mode) = FormatNumber(AppState.RoundState.Game4Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Game4Level > CInt(AppState.LanguageTables(AppState.RowCount).Game4Levels(AppState.RoundState.Game4Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game4Levels(AppState.RoundState.Game4Mode) = CStr(AppState.RoundState.Game4Level)
                        AppState.LanguageTables(AppState.RowCount).Game4Times(AppState.RoundState.Game4Mode) = FormatNumber(AppState.RoundState.Game4Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Game4Level = CInt(AppState.LanguageTables(AppState.RowCount).Game4Levels(AppState.RoundState.Game4Mode)) And AppState.RoundState.Game4Level > 0 Then
                        If AppState.RoundState.Game4Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game4Times(AppState.RoundState.Game4Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game4Times(AppState.RoundState.Game4Mode) = FormatNumber(AppState.RoundState.Game4Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rules and level 0 guard as the first level game.
            Case TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
                If AppState.LanguageTables(AppState.RowCount).Game5Levels(AppState.RoundState.Game5Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game5Levels(AppState.RoundState.Game5Mode) = CStr(AppState.RoundState.Game5Level)
                    AppState.LanguageTables(AppState.RowCount).Game5Times(AppState.RoundState.Game5Mode) = FormatNumber(AppState.RoundState.Game5Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Game5Level > CInt(AppState.LanguageTables(AppState.RowCount).Game5Levels(AppState.RoundState.Game5Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game5Levels(AppState.RoundState.Game5Mode) = CStr(AppState.RoundState.Game5Level)
                        AppState.LanguageTables(AppState.RowCount).Game5Times(AppState.RoundState.Game5Mode) = FormatNumber(AppState.RoundState.Game5Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Game5Level = CInt(AppState.LanguageTables(AppState.RowCount).Game5Levels(AppState.RoundState.Game5Mode)) And AppState.RoundState.Game5Level > 0 Then
                        If AppState.RoundState.Game5Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game5Times(AppState.RoundState.Game5Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game5Times(AppState.RoundState.Game5Mode) = FormatNumber(AppState.RoundState.Game5Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Time-only record: only a lower time wins, and the first fill is not flagged.
            Case TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA")
                If AppState.LanguageTables(AppState.RowCount).Game6Times(AppState.RoundState.Game6Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game6Times(AppState.RoundState.Game6Mode) = FormatNumber(AppState.RoundState.Game6Time, 2, TriState.True, TriState.False, TriState.False)
                ElseIf CInt(AppState.RoundState.Game6Time) < CInt(AppState.LanguageTables(AppState.RowCount).Game6Times(AppState.RoundState.Game6Mode)) Then
                    ' This branch is reached only when the whole seconds are lower. CInt rounds
                    ' both times to whole numbers, with halves going to the even number. So 12.40
                    ' against a stored 12.60 is 12 against 13 and wins, while 12.70 against 12.60
                    ' is 13 against 13 and does not. The value written still keeps two decimals.
                    AppState.LanguageTables(AppState.RowCount).Game6Times(AppState.RoundState.Game6Mode) = FormatNumber(AppState.RoundState.Game6Time, 2, TriState.True, TriState.False, TriState.False)
                    AppState.RoundState.NewRecord = True
                End If
            ' Score record with no time kept: a strictly higher score wins, and an equal score
            ' does not. The first fill is not flagged.
            Case TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA")
                If AppState.LanguageTables(AppState.RowCount).Game7Scores(AppState.RoundState.Game7Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game7Scores(AppState.RoundState.Game7Mode) = CStr(AppState.RoundState.Game7Score)
                ElseIf AppState.RoundState.Game7Score > CInt(AppState.LanguageTables(AppState.RowCount).Game7Scores(AppState.RoundState.Game7Mode)) Then
                    AppState.LanguageTables(AppState.RowCount).Game7Scores(AppState.RoundState.Game7Mode) = CStr(AppState.RoundState.Game7Score)
                    AppState.RoundState.NewRecord = True
                End If
            ' Fewest moves wins, and on equal moves a lower time wins. Unlike the level games,
            ' there is no greater-than-zero guard, so any equal move count, including 0, goes on
            ' to the time comparison.
            Case TextCodec.Decode("VAB3AGkAbgBzAA==")
                If AppState.LanguageTables(AppState.RowCount).Game8Moves(AppState.RoundState.Game8Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game8Moves(AppState.RoundState.Game8Mode) = CStr(AppState.RoundState.Game8Moves)
                    AppState.LanguageTables(AppState.RowCount).Game8Times(AppState.RoundState.Game8Mode) = FormatNumber(AppState.RoundState.Game8Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    ' Strictly fewer moves. The time is written with the move count so the pair
                    ' stays together.
                    If AppState.RoundState.Game8Moves < CInt(AppState.LanguageTables(AppState.RowCount).Game8Moves(AppState.RoundState.Game8Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game8Moves(AppState.RoundState.Game8Mode) = CStr(AppState.RoundState.Game8Moves)
                        AppState.LanguageTables(AppState.RowCount).Game8Times(AppState.RoundState.Game8Mode) = FormatNumber(AppState.RoundState.Game8Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    ' This runs after the lowering above. After a new low it therefore compares
                    ' against the time just written, and at most rewrites the same two-decimal
                    ' value.
                    If AppState.RoundState.Game8Moves = CInt(AppState.LanguageTables(AppState.RowCount).Game8Moves(AppState.RoundState.Game8Mode)) Then
                        If AppState.RoundState.Game8Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game8Times(AppState.RoundState.Game8Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game8Times(AppState.RoundState.Game8Mode) = FormatNumber(AppState.RoundState.Game8Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rules and level 0 guard as the first level game.
            Case TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")
                If AppState.LanguageTables(AppState.RowCount).Game9Levels(AppState.RoundState.Game9Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game9Levels(AppState.RoundState.Game9Mode) = CStr(AppState.RoundState.Game9Level)
                    AppState.LanguageTables(AppState.RowCount).Game9Times(AppState.RoundState.Game9Mode) = FormatNumber(AppState.RoundState.Game9Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Game9Level > CInt(AppState.LanguageTables(AppState.RowCount).Game9Levels(AppState.RoundState.Game9Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game9Levels(AppState.RoundState.Game9Mode) = CStr(AppState.RoundState.Game9Level)
                        AppState.LanguageTables(AppState.RowCount).Game9Times(AppState.RoundState.Game9Mode) = FormatNumber(AppState.RoundState.Game9Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Game9Level = CInt(AppState.LanguageTables(AppState.RowCount).Game9Levels(AppState.RoundState.Game9Mode)) And AppState.RoundState.Game9Level > 0 Then
                        If AppState.RoundState.Game9Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game9Times(AppState.RoundState.Game9Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game9Times(AppState.RoundState.Game9Mode) = FormatNumber(AppState.RoundState.Game9Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' The stored value is one less than Game10Level. For example, level 5 stores 4, level
            ' 1 stores 0 and level 0 would store -1. The comparison applies the same offset, so
            ' stored and round values stay on one scale.
            Case TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")
                If AppState.LanguageTables(AppState.RowCount).Game10Scores(AppState.RoundState.Game10Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game10Scores(AppState.RoundState.Game10Mode) = CStr(AppState.RoundState.Game10Level - 1)
                ElseIf AppState.RoundState.Game10Level - 1 > CInt(AppState.LanguageTables(AppState.RowCount).Game10Scores(AppState.RoundState.Game10Mode)) Then
                    AppState.LanguageTables(AppState.RowCount).Game10Scores(AppState.RoundState.Game10Mode) = CStr(AppState.RoundState.Game10Level - 1)
                    AppState.RoundState.NewRecord = True
                End If
            ' Time-only record compared in whole seconds, as in the time-only case above: strictly
            ' lower wins, and the first fill is not flagged.
            Case TextCodec.Decode("SwBhAGsAdQByAG8A")
                If AppState.LanguageTables(AppState.RowCount).Game11Times(AppState.RoundState.Game11Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game11Times(AppState.RoundState.Game11Mode) = FormatNumber(AppState.RoundState.Game11Time, 2, TriState.True, TriState.False, TriState.False)
                ElseIf CInt(AppState.RoundState.Game11Time) < CInt(AppState.LanguageTables(AppState.RowCount).Game11Times(AppState.RoundState.Game11Mode)) Then
                    AppState.LanguageTables(AppState.RowCount).Game11Times(AppState.RoundState.Game11Mode) = FormatNumber(AppState.RoundState.Game11Time, 2, TriState.True, TriState.False, TriState.False)
                    AppState.RoundState.NewRecord = True
                End If
            ' Time-only record compared in whole seconds, as in the time-only case above: strictly
            ' lower wins, and the first fill is not flagged.
            Case TextCodec.Decode("UwB1AEQAbwBrAHUA")
                If AppState.LanguageTables(AppState.RowCount).Game12Times(AppState.RoundState.Game12Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game12Times(AppState.RoundState.Game12Mode) = FormatNumber(AppState.RoundState.Game12Time, 2, TriState.True, TriState.False, TriState.False)
                ElseIf CInt(AppState.RoundState.Game12Time) < CInt(AppState.LanguageTables(AppState.RowCount).Game12Times(AppState.RoundState.Game12Mode)) Then
                    AppState.LanguageTables(AppState.RowCount).Game12Times(AppState.RoundState.Game12Mode) = FormatNumber(AppState.RoundState.Game12Time, 2, TriState.True, TriState.False, TriState.False)
                    AppState.RoundState.NewRecord = True
                End If
            ' Same level-then-time rules and level 0 guard as the first level game.
            Case TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA==")
                If AppState.LanguageTables(AppState.RowCount).Game13Levels(AppState.RoundState.Game13Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game13Levels(AppState.RoundState.Game13Mode) = CStr(AppState.RoundState.Game13Level)
                    AppState.LanguageTables(AppState.RowCount).Game13Times(AppState.RoundState.Game13Mode) = FormatNumber(AppState.RoundState.Game13Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Game13Level > CInt(AppState.LanguageTables(AppState.RowCount).Game13Levels(AppState.RoundState.Game13Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game13Levels(AppState.RoundState.Game13Mode) = CStr(AppState.RoundState.Game13Level)
                        AppState.LanguageTables(AppState.RowCount).Game13Times(AppState.RoundState.Game13Mode) = FormatNumber(AppState.RoundState.Game13Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Game13Level = CInt(AppState.LanguageTables(AppState.RowCount).Game13Levels(AppState.RoundState.Game13Mode)) And AppState.RoundState.Game13Level > 0 Then
                        If AppState.RoundState.Game13Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game13Times(AppState.RoundState.Game13Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game13Times(AppState.RoundState.Game13Mode) = FormatNumber(AppState.RoundState.Game13Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rules and level 0 guard as the first level game.
            Case TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")
                If AppState.LanguageTables(AppState.RowCount).Game14Levels(AppState.RoundState.Game14Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game14Levels(AppState.RoundState.Game14Mode) = CStr(AppState.RoundState.Game14Level)
                    AppState.LanguageTables(AppState.RowCount).Game14Times(AppState.RoundState.Game14Mode) = FormatNumber(AppState.RoundState.Game14Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Game14Level > CInt(AppState.LanguageTables(AppState.RowCount).Game14Levels(AppState.RoundState.Game14Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game14Levels(AppState.RoundState.Game14Mode) = CStr(AppState.RoundState.Game14Level)
                        AppState.LanguageTables(AppState.RowCount).Game14Times(AppState.RoundState.Game14Mode) = FormatNumber(AppState.RoundState.Game14Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Game14Level = CInt(AppState.LanguageTables(AppState.RowCount).Game14Levels(AppState.RoundState.Game14Mode)) And AppState.RoundState.Game14Level > 0 Then
                        If AppState.RoundState.Game14Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game14Times(AppState.RoundState.Game14Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game14Times(AppState.RoundState.Game14Mode) = FormatNumber(AppState.RoundState.Game14Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rules and level 0 guard as the first level game.
            Case TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")
                If AppState.LanguageTables(AppState.RowCount).Game15Levels(AppState.RoundState.Game15Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game15Levels(AppState.RoundState.Game15Mode) = CStr(AppState.RoundState.Game15Level)
                    AppState.LanguageTables(AppState.RowCount).Game15Times(AppState.RoundState.Game15Mode) = FormatNumber(AppState.RoundState.Game15Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Game15Level > CInt(AppState.LanguageTables(AppState.RowCount).Game15Levels(AppState.RoundState.Game15Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game15Levels(AppState.RoundState.Game15Mode) = CStr(AppState.RoundState.Game15Level)
                        AppState.LanguageTables(AppState.RowCount).Game15Times(AppState.RoundState.Game15Mode) = FormatNumber(AppState.RoundState.Game15Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Game15Level = CInt(AppState.LanguageTables(AppState.RowCount).Game15Levels(AppState.RoundState.Game15Mode)) And AppState.RoundState.Game15Level > 0 Then
                        If AppState.RoundState.Game15Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game15Times(AppState.RoundState.Game15Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game15Times(AppState.RoundState.Game15Mode) = FormatNumber(AppState.RoundState.Game15Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Score record with no time kept: strictly higher wins, and the first fill is not
            ' flagged.
            Case TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")
                If AppState.LanguageTables(AppState.RowCount).Game16Scores(AppState.RoundState.Game16Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game16Scores(AppState.RoundState.Game16Mode) = CStr(AppState.RoundState.Game16Score)
                ElseIf AppState.RoundState.Game16Score > CInt(AppState.LanguageTables(AppState.RowCount).Game16Scores(AppState.RoundState.Game16Mode)) Then
                    AppState.LanguageTables(AppState.RowCount).Game16Scores(AppState.RoundState.Game16Mode) = CStr(AppState.RoundState.Game16Score)
                    AppState.RoundState.NewRecord = True
                End If
            ' Score record with no time kept: strictly higher wins, and the first fill is not
            ' flagged.
            Case TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
                If AppState.LanguageTables(AppState.RowCount).Game17Scores(AppState.RoundState.Game17Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game17Scores(AppState.RoundState.Game17Mode) = CStr(AppState.RoundState.Game17Score)
                ElseIf AppState.RoundState.Game17Score > CInt(AppState.LanguageTables(AppState.RowCount).Game17Scores(AppState.RoundState.Game17Mode)) Then
                    AppState.LanguageTables(AppState.RowCount).Game17Scores(AppState.RoundState.Game17Mode) = CStr(AppState.RoundState.Game17Score)
                    AppState.RoundState.NewRecord = True
                End If
            ' Score record with no time kept: strictly higher wins, and the first fill is not
            ' flagged.
            Case TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
                If AppState.LanguageTables(AppState.RowCount).Game18Scores(AppState.RoundState.Game18Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game18Scores(AppState.RoundState.Game18Mode) = CStr(AppState.RoundState.Game18Score)
                ElseIf AppState.RoundState.Game18Score > CInt(AppState.LanguageTables(AppState.RowCount).Game18Scores(AppState.RoundState.Game18Mode)) Then
                    AppState.LanguageTables(AppState.RowCount).Game18Scores(AppState.RoundState.Game18Mode) = CStr(AppState.RoundState.Game18Score)
                    AppState.RoundState.NewRecord = True
                End If
            ' Same level-then-time rules and level 0 guard as the first level game.
            Case TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA")
                If AppState.LanguageTables(AppState.RowCount).Game19Levels(AppState.RoundState.Game19Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game19Levels(AppState.RoundState.Game19Mode) = CStr(AppState.RoundState.Game19Level)
                    AppState.LanguageTables(AppState.RowCount).Game19Times(AppState.RoundState.Game19Mode) = FormatNumber(AppState.RoundState.Game19Time, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Game19Level > CInt(AppState.LanguageTables(AppState.RowCount).Game19Levels(AppState.RoundState.Game19Mode)) Then
                        AppState.LanguageTables(AppState.RowCount).Game19Levels(AppState.RoundState.Game19Mode) = CStr(AppState.RoundState.Game19Level)
                        AppState.LanguageTables(AppState.RowCount).Game19Times(AppState.RoundState.Game19Mode) = FormatNumber(AppState.RoundState.Game19Time, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Game19Level = CInt(AppState.LanguageTables(AppState.RowCount).Game19Levels(AppState.RoundState.Game19Mode)) And AppState.RoundState.Game19Level > 0 Then
                        If AppState.RoundState.Game19Time < CDbl(AppState.LanguageTables(AppState.RowCount).Game19Times(AppState.RoundState.Game19Mode)) Then
                            AppState.LanguageTables(AppState.RowCount).Game19Times(AppState.RoundState.Game19Mode) = FormatNumber(AppState.RoundState.Game19Time, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Score record with no time kept: strictly higher wins, and the first fill is not
            ' flagged.
            Case TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
                If AppState.LanguageTables(AppState.RowCount).Game20Scores(AppState.RoundState.Game20Mode) = TextCodec.Decode("LQA=") Then
                    AppState.LanguageTables(AppState.RowCount).Game20Scores(AppState.RoundState.Game20Mode) = CStr(AppState.RoundState.Game20Score)
                ElseIf AppState.RoundState.Game20Score > CInt(AppState.LanguageTables(AppState.RowCount).Game20Scores(AppState.RoundState.Game20Mode)) Then
                    AppState.LanguageTables(AppState.RowCount).Game20Scores(AppState.RoundState.Game20Mode) = CStr(AppState.RoundState.Game20Score)
                    AppState.RoundState.NewRecord = True
                End If
        End Select
    End Sub

#End Region

End Class
End Namespace
