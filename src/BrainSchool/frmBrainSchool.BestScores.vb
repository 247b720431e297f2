' Records a pupil's personal bests once a round ends. UpdateBestScores uses
' AppState.RoundState.GameName to pick a set of record arrays, then compares the round's level,
' time, question count or correct count with the text stored at index RoundState.Level. The stored
' values sit as strings in AppState.PupilRecords(AppState.CurrentPupil): either the shared marker
' string for an empty slot, or number text written by CStr or FormatNumber and read back by CInt
' or CDbl. The cases follow four rules (highest level then lowest time, lowest time only, highest
' correct count, and fewest questions then lowest time), plus one case that keeps Level - 1.
' Filling an empty slot writes the value without setting RoundState.NewRecord, while beating a
' stored value sets it.
Imports System.Drawing.Color
Imports System.Math
Imports Imaging
Imports StringDecoder

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region " Best scores "

    ''' <summary>
    ''' Compares the round just finished with the stored best for the current game and mode, and
    ''' updates the record in PupilRecords(AppState.CurrentPupil). Each stored value is either the
    ''' marker string tested below or number text that CInt and CDbl must parse back, and any other
    ''' text makes those conversions throw. NewRecord is only ever set to True here and never
    ''' cleared, so a True left from an earlier round stays True unless it is cleared elsewhere.
    ''' </summary>
    Private Sub UpdateBestScores()
        ' Runs before the Select Case, so every comparison below reads RoundState as this call
        ' leaves it; moving it below the Select would compare the values from before it ran.
        PrepareResults()
        ' Each Case decodes its label with TextCodec.Decode, and the labels are tested in order
        ' until one equals GameName. There is no Case Else, so a name that matches none of them
        ' leaves every record unchanged.
        Select Case AppState.RoundState.GameName
            ' Level-then-time rule: a higher level replaces both the level and the time, and at an
            ' equal level a strictly lower time replaces only the time. The same pattern repeats
            ' in several cases below, with different ExerciseNN arrays.
            Case TextCodec.Decode("QgBsAG8AYwBrAHMA")
                ' Both arrays are indexed by RoundState.Level, so each level has its own slot. The
                ' marker in Score1 means nothing has been recorded for that level yet; Score2 is
                ' not checked on this line.
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise07Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    ' First fill of the slot: the level and time are written, but NewRecord is
                    ' left as it was, so a first attempt is not announced as a record.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise07Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    ' FormatNumber gives 2 decimals, a leading zero, no parentheses for negatives
                    ' and no digit grouping. So 7.456 seconds becomes 7.46, and 1234.5 becomes
                    ' 1234.50 with no group separator, which is text that CDbl below can parse
                    ' again under the same culture.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise07Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    ' CInt parses the stored level and throws if the text is neither the marker
                    ' nor numeric. This method writes Score1(Level) only as CStr(Level), so this
                    ' test passes only when the slot holds a lower number written by other code.
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise07Score1(AppState.RoundState.Level)) Then
                        ' Score1 and Score2 are written together, so a new level never keeps the
                        ' time from the lower level it replaced.
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise07Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise07Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        ' A higher level counts as a record even if the time is slower; the time
                        ' is overwritten along with it.
                        AppState.RoundState.NewRecord = True
                    End If
                    ' Runs even when the If above just fired, so right after an update it compares
                    ' against the freshly written rounded time. VB's And evaluates both operands,
                    ' so CInt runs even at level 0. With Level 0 the time check is skipped, so a
                    ' level-0 slot keeps its first time.
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise07Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        ' Strictly lower wins, measured against the stored rounded value. With
                        ' 12.50 stored, a round of 12.497 seconds writes the text 12.50 again and
                        ' sets NewRecord even though the shown time is unchanged. A round of
                        ' exactly 12.50 is a tie and keeps the record.
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise07Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise07Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            ' NewRecord is set here even when the rewritten text equals the old
                            ' text, as in the 12.497 example above.
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rule, kept in the Exercise03 arrays.
            Case TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise03Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise03Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise03Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    ' The stored value read here sits at index Level, the level the round was
                    ' played at. A round at level 3 is therefore compared only with what slot 3
                    ' holds, never with the slots of other levels.
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise03Score1(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise03Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise03Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    ' Worked case: with level 4 and 20.00 stored, a round at level 4 taking 18.25
                    ' seconds passes both tests and writes 18.25 into Exercise03Score2(4).
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise03Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise03Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise03Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rule on the Exercise05 arrays. Only the arrays differ from the
            ' first case, so a change to the rule has to be made in each copy.
            Case TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise05Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise05Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise05Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    ' CInt also accepts text such as 3.6 and rounds it, so any numeric text in the
                    ' slot is compared as a whole number.
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise05Score1(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise05Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise05Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    ' With RoundState.Level at 0 this condition is False whatever
                    ' Exercise05Score1(0) holds, so no time improvement is recorded at that level.
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise05Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise05Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise05Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rule on the Exercise06 arrays.
            Case TextCodec.Decode("VABUAGEAYgBsAGUAcwA=")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise06Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise06Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise06Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    ' If Exercise06Score1 holds text that is neither the marker nor numeric, CInt
                    ' throws here and the rest of the method does not run for this round.
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise06Score1(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise06Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise06Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    ' Time comparison for the Exercise06 arrays, guarded by Level greater than 0
                    ' like the other level-then-time cases.
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise06Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise06Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise06Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rule on the Exercise14 arrays.
            Case TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise14Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise14Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise14Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise14Score1(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise14Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise14Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise14Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise14Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise14Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Time-only rule: only Exercise20Score2 is read and written, so the level serves only
            ' to choose the slot.
            Case TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise20Score2(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    ' An empty slot takes the round's time without setting NewRecord.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise20Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                ElseIf AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise20Score2(AppState.RoundState.Level)) Then
                    ' Reached only when the round is strictly faster than the stored time. With
                    ' 45.10 stored, a round of 44.99 seconds writes 44.99 and flags a record,
                    ' while a round of exactly 45.10 leaves both unchanged.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise20Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                    AppState.RoundState.NewRecord = True
                End If
            ' Correct-count rule: Exercise01Score3 holds the best CorrectCount for the level, and
            ' time plays no part.
            Case TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise01Score3(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    ' The first fill stores the count as plain integer text and does not flag a
                    ' record.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise01Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                ElseIf AppState.RoundState.CorrectCount > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise01Score3(AppState.RoundState.Level)) Then
                    ' Only a strictly higher count replaces the stored one. With 8 stored, a round
                    ' with 9 correct writes 9 and sets NewRecord; another 8 changes nothing.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise01Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                    AppState.RoundState.NewRecord = True
                End If
            ' Fewest-questions rule: a smaller QuestionCount wins, and at an equal count a
            ' strictly lower time wins. Unlike the level cases, there is no greater-than-zero
            ' guard.
            Case TextCodec.Decode("VAB3AGkAbgBzAA==")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise09Score3(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    ' An empty slot takes both the question count and the time, and NewRecord is
                    ' left unchanged.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise09Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.QuestionCount)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise09Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    ' The comparison is reversed from the level cases because fewer questions is
                    ' better. With 12 stored, a round of 10 writes 10 along with its time.
                    If AppState.RoundState.QuestionCount < CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise09Score3(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise09Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.QuestionCount)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise09Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    ' Evaluated after the block above, so a count just written is equal here, and
                    ' the time is checked against the time written a moment before. A count of 0
                    ' is compared like any other.
                    If AppState.RoundState.QuestionCount = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise09Score3(AppState.RoundState.Level)) Then
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise09Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise09Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rule on the Exercise15 arrays.
            Case TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise15Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise15Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise15Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    ' A stored level lower than the round's level is replaced together with its
                    ' time and flagged.
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise15Score1(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise15Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise15Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise15Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise15Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise15Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Keeps Level - 1 rather than Level in Exercise04Score3, in the slot indexed by Level
            ' itself, and treats a higher value as better.
            Case TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise04Score3(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    ' At Level 5 the first fill stores 4 in Exercise04Score3(5). At Level 0 it
                    ' would store -1, which CInt reads back as -1.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise04Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.Level - 1)
                ElseIf AppState.RoundState.Level - 1 > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise04Score3(AppState.RoundState.Level)) Then
                    ' Reached only when Level - 1 exceeds the stored number, and it flags a
                    ' record; an equal value leaves the slot as it is.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise04Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.Level - 1)
                    AppState.RoundState.NewRecord = True
                End If
            ' Time-only record, as in the time-only case above: strictly lower wins, and the first
            ' fill is not flagged.
            Case TextCodec.Decode("SwBhAGsAdQByAG8A")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise18Score2(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise18Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                ElseIf AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise18Score2(AppState.RoundState.Level)) Then
                    ' Reached only when CDbl of the stored time exceeds the round's time; an equal
                    ' time keeps the stored entry.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise18Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                    AppState.RoundState.NewRecord = True
                End If
            ' Time-only record, as in the time-only case above: strictly lower wins, and the first
            ' fill is not flagged.
            Case TextCodec.Decode("UwB1AEQAbwBrAHUA")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise19Score2(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise19Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                ElseIf AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise19Score2(AppState.RoundState.Level)) Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise19Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                    AppState.RoundState.NewRecord = True
                End If
            ' Same level-then-time rule on the Exercise02 arrays.
            Case TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA==")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise02Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise02Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise02Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise02Score1(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise02Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise02Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    ' With 15.00 stored and a round at the same level taking 15.00 seconds, the
                    ' strict less-than keeps the old entry and NewRecord is not set.
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise02Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise02Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise02Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rule on the Exercise10 arrays.
            Case TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise10Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise10Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise10Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise10Score1(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise10Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise10Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise10Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        ' CDbl runs only once the guard above passes, so a non-numeric
                        ' Exercise10Score2 slot is not read when the level differs or is 0.
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise10Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise10Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Same level-then-time rule on the Exercise16 arrays.
            Case TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise16Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise16Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise16Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise16Score1(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise16Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise16Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise16Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise16Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise16Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Correct-count rule on Exercise08Score3: higher is better, a tie keeps the stored
            ' count, and the first fill is not flagged.
            Case TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise08Score3(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise08Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                ElseIf AppState.RoundState.CorrectCount > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise08Score3(AppState.RoundState.Level)) Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise08Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                    AppState.RoundState.NewRecord = True
                End If
            ' Correct-count rule on Exercise11Score3, identical in form to the case above.
            Case TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise11Score3(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise11Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                ElseIf AppState.RoundState.CorrectCount > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise11Score3(AppState.RoundState.Level)) Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise11Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                    AppState.RoundState.NewRecord = True
                End If
            ' Correct-count rule on Exercise17Score3.
            Case TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise17Score3(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise17Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                ElseIf AppState.RoundState.CorrectCount > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise17Score3(AppState.RoundState.Level)) Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise17Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                    AppState.RoundState.NewRecord = True
                End If
            ' Same level-then-time rule on the Exercise13 arrays.
            Case TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise13Score1(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise13Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise13Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                Else
                    If AppState.RoundState.Level > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise13Score1(AppState.RoundState.Level)) Then
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise13Score1(AppState.RoundState.Level) = CStr(AppState.RoundState.Level)
                        AppState.PupilRecords(AppState.CurrentPupil).Exercise13Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                        AppState.RoundState.NewRecord = True
                    End If
                    If AppState.RoundState.Level = CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise13Score1(AppState.RoundState.Level)) And AppState.RoundState.Level > 0 Then
                        If AppState.RoundState.SecondsTaken < CDbl(AppState.PupilRecords(AppState.CurrentPupil).Exercise13Score2(AppState.RoundState.Level)) Then
                            AppState.PupilRecords(AppState.CurrentPupil).Exercise13Score2(AppState.RoundState.Level) = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
                            AppState.RoundState.NewRecord = True
                        End If
                    End If
                End If
            ' Correct-count rule on Exercise12Score3. Like every correct-count case in this
            ' method, it stores no time.
            Case TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
                If AppState.PupilRecords(AppState.CurrentPupil).Exercise12Score3(AppState.RoundState.Level) = TextCodec.Decode("LQA=") Then
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise12Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                ElseIf AppState.RoundState.CorrectCount > CInt(AppState.PupilRecords(AppState.CurrentPupil).Exercise12Score3(AppState.RoundState.Level)) Then
                    ' The record arrays are changed in place on PupilRecords(CurrentPupil), and
                    ' nothing in this method writes them anywhere else.
                    AppState.PupilRecords(AppState.CurrentPupil).Exercise12Score3(AppState.RoundState.Level) = CStr(AppState.RoundState.CorrectCount)
                    AppState.RoundState.NewRecord = True
                End If
        End Select
    End Sub

#End Region

End Class
End Namespace
