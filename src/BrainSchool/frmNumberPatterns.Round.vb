Namespace BrainSchool
''' <summary>
''' The pupil as the patterns read it: the level is the one being played, which an exam sets too.
''' </summary>
Module modGlobals
    Public ReadOnly CurrentUser As New PupilInfo
End Module

Public Class PupilInfo
    Public ReadOnly Settings As New PupilSettings
End Class

Public Class PupilSettings
    Public ReadOnly Property Level() As Integer
        Get
            Return Imaging.AppState.RoundState.Level
        End Get
    End Property
End Class

Partial Public Class frmNumberPatterns

    ''' <summary>
    ''' The texts a pattern is written with: termSeparators(separatorIndex) follows each term.
    ''' </summary>
    Private ReadOnly termSeparators() As String = {", "}
    Private Const separatorIndex As Integer = 0

    Private roundPatterns(PatternCount - 1) As TextPair

    Public Sub New()
        Text = "Number Patterns"
    End Sub

    ''' <summary>
    ''' Fills every pattern of the round at the pupil's level.
    ''' </summary>
    Protected Overrides Sub MakeRound()
        Randomize()
        For pos As Integer = 0 To PatternCount - 1
            GenerateNumberPattern(pos)
        Next
    End Sub

    ''' <summary>
    ''' There is no help screen for a pattern: the pattern stands as it was made.
    ''' </summary>
    Private Function toGetHelp() As Boolean
        Return False
    End Function

    Protected Overrides Function Question(ByVal pos As Integer) As String
        Return roundPatterns(pos).patternquestion
    End Function

    Protected Overrides Function Answer(ByVal pos As Integer) As String
        Return roundPatterns(pos).patternanswer
    End Function

End Class
End Namespace
