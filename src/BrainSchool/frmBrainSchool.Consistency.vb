' Works out, for the current student, which progress message the form should report. Consistency()
' compares the count from CheckForEmptyClass and the student's stored average for the active game
' mode against fixed thresholds. UnethicalOptionCheck() compares the score and count held in
' modMain.Game.UnethicalOption for the selected option, and sets a per-student solved flag the
' first time. Both functions call UpdateInfoPanelWords first and report their outcome through the
' shared ErrorType field. Each returns True only when one of its branches chose an ErrorType.
Option Strict Off
Option Explicit On

Imports System

Namespace BrainSchool
Partial Public Class frmBrainSchool
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Level constants are compared with CheckForEmptyClass results and the Points constants
    ''' with averages and scores. The one exception is UnethicalOptionCheck case 2, which uses
    ''' IntermediateLevel (30) as its score threshold.
    ''' </summary>
    Const BasicLevel As Integer = 15
    Const IntermediateLevel As Integer = 30
    Const AdvancedLevel As Integer = 75
    Const BasicPoints As Integer = 40
    Const IntermediatePoints As Integer = 25
    Const AdvancedPoints As Integer = 100

    ''' <summary>
    ''' Shared outcome code written by both functions. It keeps its previous value whenever a call
    ''' returns False, so it only describes a call that returned True.
    ''' </summary>
    Dim ErrorType As Integer

	Private Function Consistency() As Boolean
        Dim bNoError As Boolean
        bNoError = False
        UpdateInfoPanelWords()
        ' When CheckForEmptyClass returns 1 with a file loaded, the function returns True with
        ' ErrorType 0 and skips every mode check.
        If CheckForEmptyClass(modMain.Game.CurrentStudent) = 1 And modMain.Game.LoadedClass.IsFileLoaded = True Then
            bNoError = True
            ErrorType = 0
            Consistency = True
            Exit Function
        Else
            ' The four mode blocks are independent Ifs, not ElseIf. If more than one matches, the
            ' later block overwrites ErrorType. Each block fires only when CheckForEmptyClass
            ' returns exactly its level (5, 15, 30 or 75), not at or above it.
            If IsListGame() = True Then
                If modMain.Game.LoadedClass.IsFileLoaded = True Then
                    If CheckForEmptyClass(modMain.Game.CurrentStudent) = 5 Then
                        ' The average is converted with CDbl before comparing. For example, an
                        ' average of 39.5 against 40 gives ErrorType 1, and 40 gives ErrorType 2.
                        If CDbl(modMain.Game.Student(modMain.Game.CurrentStudent).StudentAverageList) < BasicPoints Then
                            bNoError = True
                            ErrorType = 1
                        Else
                            bNoError = True
                            ErrorType = 2
                        End If
                    End If
                End If
            End If
            If IsFillGame() = True Then
                If modMain.Game.LoadedClass.IsFileLoaded = True Then
                    If CheckForEmptyClass(modMain.Game.CurrentStudent) = BasicLevel Then
                        ' This threshold is the literal 30 rather than one of the Points
                        ' constants.
                        If CDbl(modMain.Game.Student(modMain.Game.CurrentStudent).StudentAverageFill) < 30 Then
                            bNoError = True
                            ErrorType = 3
                        Else
                            bNoError = True
                            ErrorType = 4
                        End If
                    End If
                End If
            End If
            If IsBrainGymGene2() = True Then
                If modMain.Game.LoadedClass.IsFileLoaded = True Then
                    If CheckForEmptyClass(modMain.Game.CurrentStudent) = IntermediateLevel Then
                        If CDbl(modMain.Game.Student(modMain.Game.CurrentStudent).StudentAverageSweep) < IntermediatePoints Then
                            bNoError = True
                            ErrorType = 5
                        Else
                            bNoError = True
                            ErrorType = 6
                        End If
                    End If
                End If
            End If
            ' This block and the previous one test opposite values of IsBrainGymGene2, so at most
            ' one of them can match. Whenever the other modes don't match, this one decides the
            ' result.
            If IsBrainGymGene2() = False Then
                If modMain.Game.LoadedClass.IsFileLoaded = True Then
                    If CheckForEmptyClass(modMain.Game.CurrentStudent) = AdvancedLevel Then
                        If CDbl(modMain.Game.Student(modMain.Game.CurrentStudent).StudentAverageJumpPoints) < AdvancedPoints Then
                            bNoError = True
                            ErrorType = 21
                        Else
                            bNoError = True
                            ErrorType = 22
                        End If
                    End If
                End If
            End If
            ' True means some block matched the student's count. A count that equals none of 5,
            ' 15, 30 or 75 returns False.
            If bNoError = True Then
                Consistency = True
            Else
                Consistency = False
            End If
        End If
	End Function

    Private Function UnethicalOptionCheck() As Boolean
        Dim bNoError As Boolean
        bNoError = False
        UpdateInfoPanelWords()
        ' Option2Be values 1 to 4 each pair one game-mode test with one score threshold. Any other
        ' value matches no case and returns False.
        Select Case modMain.Game.UnethicalOption.Option2Be
            Case 1
                If IsListGame() = True Then
                    If modMain.Game.UnethicalOption.Score >= BasicPoints Then
                        ' With the score threshold met, a count below the level gives the odd code
                        ' (7, 9, 11, 20). Otherwise the first success sets the solved flag. For
                        ' example, with score 45 ≥ 40 and count 3 < 5 the result is ErrorType 7
                        ' and True. With count 5 and the flag unset, the flag is set, AchUpdate
                        ' runs and the result is ErrorType 8.
                        If CheckForEmptyClass(modMain.Game.CurrentStudent) < 5 Then
                            bNoError = True
                            ErrorType = 7
                        Else
                            ' Once the flag is set, later calls with the same conditions leave
                            ' bNoError False, so AchUpdate runs once per student and option.
                            If Not modMain.Game.Student(modMain.Game.CurrentStudent).bUnethicalListSolved = True Then
                                modMain.Game.Student(modMain.Game.CurrentStudent).bUnethicalListSolved = True
                                AchUpdate()
                                bNoError = True
                                ErrorType = 8
                            End If
                        End If
                    End If
                End If
            Case 2
                If IsFillGame() = True Then
                    If modMain.Game.UnethicalOption.Score >= IntermediateLevel Then
                        If CheckForEmptyClass(modMain.Game.CurrentStudent) < BasicLevel Then
                            bNoError = True
                            ErrorType = 9
                        Else
                            If Not modMain.Game.Student(modMain.Game.CurrentStudent).bUnethicalFillSolved = True Then
                                modMain.Game.Student(modMain.Game.CurrentStudent).bUnethicalFillSolved = True
                                AchUpdate()
                                bNoError = True
                                ErrorType = 10
                            End If
                        End If
                    End If
                End If
            Case 3
                If IsBrainGymGene2() = True Then
                    If modMain.Game.UnethicalOption.Score >= IntermediatePoints Then
                        If CheckForEmptyClass(modMain.Game.CurrentStudent) < IntermediateLevel Then
                            bNoError = True
                            ErrorType = 11
                        Else
                            If Not modMain.Game.Student(modMain.Game.CurrentStudent).bUnethicalSweepSolved = True Then
                                modMain.Game.Student(modMain.Game.CurrentStudent).bUnethicalSweepSolved = True
                                AchUpdate()
                                bNoError = True
                                ErrorType = 12
                            End If
                        End If
                    End If
                End If
            Case 4
                If IsBrainGymGene2() = False Then
                    If modMain.Game.UnethicalOption.Score >= AdvancedPoints Then
                        If CheckForEmptyClass(modMain.Game.CurrentStudent) < AdvancedLevel Then
                            bNoError = True
                            ErrorType = 20
                        Else
                            If Not modMain.Game.Student(modMain.Game.CurrentStudent).bUnethicalJumpSolved = True Then
                                modMain.Game.Student(modMain.Game.CurrentStudent).bUnethicalJumpSolved = True
                                AchUpdate()
                                bNoError = True
                                ' Uses 22, the same code Consistency sets for a jump average at or
                                ' above AdvancedPoints.
                                ErrorType = 22
                            End If
                        End If
                    End If
                End If
        End Select
        ' Runs on every path, including a False result or an unmatched option.
        SetMainFormState()
        If bNoError = True Then
            UnethicalOptionCheck = True
        Else
            UnethicalOptionCheck = False
        End If
	End Function

End Class
End Namespace
