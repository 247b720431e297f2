' Routes a pupil's game choice on this form to one of twenty launch methods, gated by per-game
' unlock data and a shared flag. ChooseGame records the level in chosenLevel and clears
' _gameStarting, matches the name against decoded strings, reads the current pupil's entry in
' Imaging.AppState.PupilRecords, and then reads the tk flag on
' LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i. A matched name ends in exactly one of di,
' ShowLevelLocked or that case's launch method. Sound options, the speaker and the start sound
' also come from Imaging.AppState. The three private structures are plain value groupings declared
' alongside the dispatcher.
Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the level most recently passed to ChooseGame. It is set on every call, including calls that
    ''' are refused or whose game name matches no case.
    ''' </summary>
    Private chosenLevel As Integer

    ''' <summary>
    ''' A value type holding one Image and four Integer fields. Assigning it copies the Integers and
    ''' the Image reference, not the image itself.
    ''' </summary>
    Private Structure l2ReLpKAl2ReLpfNgSE
        Dim dv As Image
        Dim Q5aKDQ5aOS, osAKEosAEq, i7iKFi7iVY As Integer

        Dim dw As Integer
    End Structure

    ''' <summary>
    ''' Groups eighteen Boolean fields and one Integer as a value type. A new instance starts with
    ''' every Boolean False and the Integer at 0.
    ''' </summary>
    Private Structure KcXIW9J8KcXIW9giVfN
        Dim M1yJaM1yG5, YAWJbYAWcm, tlHJctlHFO, GPcJdGPcAx, ikuJeikurx, UqtJfUqtJu, MiIJgMiIXG, pfNJhpfNjH, LJjJiLJjp2, lP1JjlP1DB, X9UJkX9UK3 As Boolean
        Dim OFkJlOFkg4 As Integer

        Dim dt, FEwJnFEww4, esFJoesFMm, du, j0nJqj0npV, u4kJru4kqD, qAnJsqAn0X As Boolean
    End Structure

    ''' <summary>
    ''' Bundles a Boolean, a String and an Integer. In a fresh instance the String field is Nothing
    ''' rather than an empty string.
    ''' </summary>
    Private Structure b
        Dim D0DKbD0Dak As Boolean
        Dim FFaKcFFaVD As String
        Dim HbrKdHbrZw As Integer
    End Structure

    ''' <summary>
    ''' Starts the requested game at the requested level, or routes to a refusal. Every case runs
    ''' the same steps in the same order: the per-game unlock check for the current pupil's entry of
    ''' PupilRecords, then the tk test, then the optional start sound, then the game's own launch
    ''' method. A gameName that matches no case leaves only the two assignments below as effects.
    ''' </summary>
    Private Sub ChooseGame(ByVal gameName As String, ByVal level As Integer)

        ' The field is stored before any check, so ShowLevelLocked, di and every launch method run
        ' after it already holds the new level. The unlock checks below index with this field, not
        ' with the parameter.
        chosenLevel = level

        ' It is cleared on every call before matching, so a refusal, a locked level and an unknown
        ' name all leave it False. Nothing in this method sets it back to True.
        _gameStarting = False

        ' Each case compares against a string returned by the decoder. Under the default Option
        ' Compare Binary, the match is case-sensitive and exact, so gameName must match that value
        ' character for character.
        Select Case gameName
            ' Case expressions are evaluated top to bottom and matching stops at the first hit, so
            ' Decode runs once for each case tried. An unknown name costs twenty Decode calls. If
            ' two cases ever decoded to the same text, only the earlier one could be reached.
            Case StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA")

                ' The unlock check comes first. A level that fails it goes to ShowLevelLocked even when
                ' tk is False, so di is reached only for levels that are already unlocked.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise01Unlocked(chosenLevel) Then

                    ' In this case and the next four, levels of 1 or less skip the tk test and
                    ' launch after the unlock check alone. That includes 0 and negative values,
                    ' which then depend only on what the unlock arrays hold.
                    ' VB's And evaluates both operands, so tk is read even when the level is 1 or
                    ' less.
                    If chosenLevel > 1 And Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        ' Refusal path. No sound plays and StartMagicHats is not called.
                        di()
                    Else

                        ' The sound plays only when this setting equals the decoded value.
                        ' Any other value, including an empty string, starts the game silently.
                        ' The sound starts before the launch call, never after a refusal.
                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            ' Every case plays the start sound through the same LeftSpeaker object
                            ' and the same StartSound value.
                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        ' This is reached only when the level is unlocked and either the level is
                        ' 1 or less or tk is True. For example, level 3 with tk False goes to di
                        ' instead, while level 1 with tk False arrives here.
                        StartMagicHats()
                    End If
                Else

                    ' Example: level 4 locked with tk True still lands here, because tk's value
                    ' only decides anything once the unlock check has passed.
                    ShowLevelLocked()
                End If

            ' This case uses the same gating as the first but checks Exercise02Unlocked. The
            ' level-1 exemption from tk applies here too.
            Case StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA==")

                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise02Unlocked(chosenLevel) Then

                    ' Worked example: chosenLevel 2 with tk False gives True And True, so di runs.
                    ' chosenLevel 2 with tk True gives True And False, so the game starts.
                    If chosenLevel > 1 And Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartHeaviest()
                    End If
                Else

                    ShowLevelLocked()
                End If

            ' This third case checks Exercise05Unlocked, and the fifth case checks
            ' Exercise03Unlocked. The property numbers do not follow case order, so pair each case
            ' with its property by reading the code, not by position.
            Case StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")

                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise05Unlocked(chosenLevel) Then

                    If chosenLevel > 1 And Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartShapeMaths()
                    End If
                Else

                    ShowLevelLocked()
                End If


            ' The fourth case is gated by Exercise04Unlocked, with the same level-1 exemption from
            ' the tk test.
            Case StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise04Unlocked(chosenLevel) Then

                    If chosenLevel > 1 And Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartPlasticPuzzle()
                    End If
                Else

                    ShowLevelLocked()
                End If

            ' This is the last case with the chosenLevel > 1 condition. Every case after it tests
            ' tk without looking at the level.
            Case StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise03Unlocked(chosenLevel) Then

                    If chosenLevel > 1 And Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartSimpleSums()
                    End If
                Else

                    ShowLevelLocked()
                End If

            ' From here on the tk test has no level condition, so tk False refuses every level,
            ' including 1. Level 1 with tk False launches in the five cases above but calls di
            ' here.
            Case StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA")
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise07Unlocked(chosenLevel) Then

                    ' The unlock check still runs first, so a locked level goes to ShowLevelLocked
                    ' before tk is consulted, just as in the earlier cases.
                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        ' The launch method takes no arguments, so the level it runs at can only
                        ' come from state set before the call, such as the chosenLevel field set
                        ' at the top.
                        StartLevelByIndex()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A")
                ' Exercise18Unlocked gates this case. Unlock data is chosen per game, not per
                ' position in the Select Case.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise18Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        ' The sound request above comes before this call, so the sound is always
                        ' requested ahead of the launch, never after it.
                        StartKakuro()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA")
                ' Exercise20Unlocked gates this case. An unlocked level with tk True plays the
                ' optional sound and then starts the game.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise20Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartMaze()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
                ' The pupil's record is looked up again on every call. Changing CurrentPupil
                ' between calls therefore changes which unlock data gates the next start.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise14Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartNumberPatterns()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA==")
                ' Exercise09Unlocked gates this case, under the same all-levels tk rule as the
                ' cases since the sixth.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise09Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartTwins()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")
                ' SoundsEnabled is compared as text against a freshly decoded value on each start,
                ' so a changed option takes effect on the next call without any refresh.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise10Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartPaperPuzzle()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
                ' Exercise17Unlocked gates this case. Refusal via di skips both the sound and the
                ' launch.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise17Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartMusicLessons()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
                ' Exercise11Unlocked gates this case. The launch method called below does not
                ' share the case's name, so match them by reading this block.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise11Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartTrackGame()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")
                ' Exercise16Unlocked gates this case, following the same unlock, tk, sound and
                ' launch order.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise16Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartRomanHistory()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA")
                ' Exercise19Unlocked gates this case. An out-of-range chosenLevel is passed to it
                ' unchanged, since nothing here clamps the level.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise19Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartSuDoku()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA=")
                ' Across the twenty cases, each property from Exercise01Unlocked to
                ' Exercise20Unlocked is used exactly once, so no two games share unlock data.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise06Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartTTables()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")
                ' Exercise08Unlocked gates this case. With tk False, every level here ends in di
                ' once unlocked.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise08Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartClassRegister()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")
                ' Exercise15Unlocked gates this case, and only an unlocked level reaches the tk
                ' test.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise15Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartWorldGame()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA")
                ' Exercise13Unlocked gates this case. The sound setting is read only after both
                ' the unlock and tk checks pass.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise13Unlocked(chosenLevel) Then

                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        StartSyllables()
                    End If
                Else

                    ShowLevelLocked()
                End If

            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
                ' Each case calls its own unlock array on the same PupilRecords entry. Adding a
                ' game means adding a case with its own check and launch method, and choosing
                ' between the level-limited tk rule of the first five cases and the all-levels
                ' rule used here.
                If Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Exercise12Unlocked(chosenLevel) Then

                    ' Like every case from the sixth on, this refuses on tk False at any level,
                    ' level 1 included.
                    If Not LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk Then

                        di()
                    Else

                        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then

                            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.StartSound)
                        End If


                        ' This is the final launch path. If a name matches no case, control falls
                        ' out of the Select with no sound, no refusal and no launch.
                        StartSchoolBus()
                    End If
                Else

                    ShowLevelLocked()
                End If

        End Select
    End Sub
End Class
End Namespace
