' Resets one pupil record in the shared Imaging.AppState.PupilRecords collection to its starting
' values, and handles a delayed step that reveals target information on the form.
' OnTargetInfoDelayTick turns off its delay timer, starts a second timer, records in _state that
' the information is shown, and then displays it. InitializeLevel first writes a caption chosen by
' the record index. It then locks and clears twenty exercises at indexes 1 through 5, resets the
' four counters and bonus flags, and finally reopens index 1 of every exercise. Each string stored
' in the record comes from StringDecoder.TextCodec.Decode at the moment of assignment, except the
' counter texts, which are set to plain empty strings.
Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Neither sender nor the event arguments are read. The handler turns
    ''' timDelayB4WeDisplayTargetInfo off before anything else, so if it is attached to that timer's
    ''' Tick, it runs once each time that timer is enabled, not on every interval.
    ''' </summary>
    Private Sub OnTargetInfoDelayTick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Disabling comes first so that a further tick from this timer cannot start the display a
        ' second time. Only code that enables the timer again can bring this handler back.
        Me.timDelayB4WeDisplayTargetInfo.Enabled = False

        ' The follow-up timer is started before the display call, so its interval is counted from
        ' this tick rather than from the moment DisplayTargetInfo returns.
        Me.timDisplayLevelAndTargetInfoForAMomentLonger.Enabled = True

        ' The flag is set before DisplayTargetInfo runs, so any code reached from that call that
        ' reads _state.TargetInfoShown already sees True. Nothing in this handler sets it back to
        ' False.
        _state.TargetInfoShown = True

        ' This is the last step. If DisplayTargetInfo throws, the two timer changes and the flag
        ' above have already taken effect and stay in place.
        DisplayTargetInfo()
    End Sub

    ''' <summary>
    ''' Overwrites the record at index uTargetMoveIdx in place and returns nothing. The same index
    ''' selects the record for every write in the routine. Running it on a record wipes all progress
    ''' in that record, including completed exercises, scores, counters and earned bonuses. Nothing
    ''' on the form is redrawn here, so any display of the record keeps showing old values until
    ''' something else refreshes it.
    ''' </summary>
    Private Sub InitializeLevel(ByVal uTargetMoveIdx As Integer)

        ' Only indexes 1 through 10 have a caption case. Any other index matches no case, so
        ' Caption keeps its previous value while the rest of the reset still runs. For example,
        ' index 11 gets its exercises, counters and bonuses cleared but keeps its old caption.
        Select Case uTargetMoveIdx
            ' Each case passes its own encoded literal to Decode, so each of the ten records gets
            ' a caption tied to its index. No two cases share a literal.
            Case 1
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAwADEA")
            Case 2
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAwADIA")
            Case 3
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAwADMA")
            Case 4
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAwADQA")
            Case 5
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAwADUA")
            Case 6
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAwADYA")
            Case 7
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAwADcA")
            Case 8
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAwADgA")
            Case 9
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAwADkA")
            ' This is the last case. Supporting more records means adding a case here as well;
            ' without one, the new record's caption is left as it was.
            Case 10
                Imaging.AppState.PupilRecords(uTargetMoveIdx).Caption = StringDecoder.TextCodec.Decode("UABsAGEAeQBlAHIAIAAxADAA")
        End Select

        ' Only indexes 1 through 5 of each per-target array are written. Any other element keeps
        ' its value. Twenty exercises times five indexes gives 100 Unlocked flags, 100 Completed
        ' flags and 500 decoded strings per call.
        For TargetIdx As Integer = 1 To 5

            ' Every slot is locked here, including index 1. Index 1 is turned back on for each
            ' exercise only after the loop ends.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise01Unlocked(TargetIdx) = False
            ' Completed is cleared together with Unlocked. A slot finished before the reset
            ' therefore shows as not completed afterwards, even at index 1, where Unlocked later
            ' returns to True.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise01Completed(TargetIdx) = False

            ' Each of the three score slots, and the grade below, receives the same encoded
            ' literal. Decode is called again for every one of those assignments.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise01Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise01Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise01Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            ' The goal is the only per-exercise string that uses a different literal from the
            ' scores and grade. All twenty exercises get that same goal literal at every index.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise01Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            ' The grade the reports count starts unplayed, as the score slots do.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise01Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            ' Exercises 02 through 20 repeat the same seven assignments as exercise 01. A new
            ' exercise needs all seven, or part of it keeps values from the previous record.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise02Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise02Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise02Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise02Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise02Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise02Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise02Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            ' Each block writes only its own exercise's arrays and reads nothing, so the order of
            ' the blocks inside the loop does not change the result.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise03Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise03Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise03Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise03Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise03Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise03Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise03Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise04Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise04Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise04Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise04Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise04Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise04Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise04Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            ' The loop body runs once per index 1, 2, 3, 4, 5. With TargetIdx = 3, for example,
            ' only element 3 of each of exercise 05's seven arrays is written on that pass.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise05Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise05Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise05Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise05Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise05Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise05Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise05Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise06Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise06Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise06Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise06Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise06Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise06Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise06Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise07Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise07Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise07Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise07Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise07Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise07Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise07Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise08Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise08Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise08Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise08Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise08Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise08Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise08Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise09Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise09Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise09Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise09Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise09Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise09Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise09Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            ' Every assignment goes through PupilRecords(uTargetMoveIdx), so all writes in every
            ' block land on the one record chosen by the parameter. No other record in the
            ' collection is touched.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise10Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise10Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise10Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise10Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise10Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise10Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise10Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise11Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise11Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise11Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise11Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise11Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise11Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise11Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            ' Each exercise block runs five times per call, so every array written here must
            ' accept index 5. An array that is too short fails partway through the loop, leaving
            ' earlier exercises and indexes already reset and later ones unchanged.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise12Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise12Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise12Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise12Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise12Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise12Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise12Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise13Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise13Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise13Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise13Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise13Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise13Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise13Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise14Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise14Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise14Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise14Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise14Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise14Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise14Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            ' The write count per call follows from the loop. Twenty blocks of seven writes, run
            ' over five indexes, give 700 array writes before the counters are reached.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise15Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise15Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise15Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise15Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise15Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise15Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise15Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise16Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise16Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise16Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise16Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise16Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise16Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise16Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise17Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise17Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise17Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise17Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise17Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise17Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise17Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise18Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise18Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise18Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise18Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise18Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise18Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise18Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise19Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise19Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise19Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise19Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise19Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise19Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise19Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")

            ' This is the final exercise block. When Next finishes, indexes 1 through 5 of all
            ' twenty exercises hold the locked, cleared state that the unlock lines below then
            ' partly undo.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise20Unlocked(TargetIdx) = False
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise20Completed(TargetIdx) = False

            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise20Score1(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise20Score2(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise20Score3(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise20Goal(TargetIdx) = StringDecoder.TextCodec.Decode("MQAwADAA")
            ' This write closes the last block. After it, grade and scores for exercise 20 at the
            ' current index hold the same decoded value as every other exercise's grade and
            ' scores.
            Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise20Grade(TargetIdx) = StringDecoder.TextCodec.Decode("LQA=")
        Next TargetIdx

        ' Counters are reset outside the loop because each is a single value per record, not a
        ' per-index array. All four values get the same encoded literal, which differs from the
        ' score and goal literals.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Counter1Value = StringDecoder.TextCodec.Decode("MAA=")
        ' The text paired with each counter is cleared with a plain empty string, not through the
        ' decoder.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Counter1Text = ""
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Counter2Value = StringDecoder.TextCodec.Decode("MAA=")
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Counter2Text = ""
        ' Counters 3 and 4 follow the same value-then-text pattern as counters 1 and 2. Leaving
        ' out either write keeps that part of the counter from the previous contents of the
        ' record.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Counter3Value = StringDecoder.TextCodec.Decode("MAA=")
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Counter3Text = ""
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Counter4Value = StringDecoder.TextCodec.Decode("MAA=")
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Counter4Text = ""

        ' The four bonus flags are per record, not per index. All of them are cleared, and none is
        ' set again later in this routine.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Bonus1Earned = False
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Bonus2Earned = False
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Bonus3Earned = False
        ' After this line the record holds no earned bonus. Only the exercise unlocks below change
        ' the record any further.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Bonus4Earned = False


        ' Every exercise starts unlocked at index 1 only. These lines run after the loop that
        ' locks everything. Moved above it, they would be cleared again.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise14Unlocked(1) = True
        ' These statements do not follow exercise order, but each sets an independent flag, so
        ' their order among themselves has no effect. Each of the twenty exercises appears exactly
        ' once in this group.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise04Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise02Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise12Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise13Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise01Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise03Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise05Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise06Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise07Unlocked(1) = True
        ' Only element 1 is reopened. Elements 2 through 5 of each Unlocked array stay False, as
        ' the loop left them.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise08Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise09Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise10Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise11Unlocked(1) = True
        ' Skipping an exercise in this group would leave it with every index locked, since the
        ' loop above cleared all five.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise15Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise16Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise17Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise18Unlocked(1) = True
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise19Unlocked(1) = True
        ' After this last line every exercise has index 1 open and indexes 2 through 5 locked.
        ' Exercise20Unlocked, for example, reads True, False, False, False, False for indexes 1 to
        ' 5, and every Completed flag at those indexes is False.
        Imaging.AppState.PupilRecords(uTargetMoveIdx).Exercise20Unlocked(1) = True

    End Sub

End Class
End Namespace
