Imports System.IO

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
            Return Imaging.AppState.LayoutInfo.Level
        End Get
    End Property
End Class

Partial Public Class frmNumberPatterns

    ''' <summary>
    ''' How many patterns a round asks.
    ''' </summary>
    Private Const PatternCount As Integer = 10
    ''' <summary>
    ''' The texts a pattern is written with: lang2 is the separator after each term.
    ''' </summary>
    Private ReadOnly ez() As String = {", "}
    Private Const lang2 As Integer = 0

    Private MyPattern(PatternCount - 1) As TextPair
    Private _current As Integer
    Private _typed As String = ""
    Private _started As Date

    Private lblPattern As New Label
    Private lblAnswer As New Label
    Private lblMark As New Label
    Private WithEvents Keypad As New App.Tiles.TileGridControl

    Public Sub New()
        ClientSize = New Size(480, 640)
        BackColor = Color.White
        Text = "Number Patterns"
        For Each line As Label In New Label() {lblPattern, lblAnswer, lblMark}
            line.Font = Imaging.AppState.BoldText16Font
            line.TextAlign = ContentAlignment.MiddleCenter
            Controls.Add(line)
        Next
        lblPattern.SetBounds(0, 120, 480, 60)
        lblAnswer.SetBounds(0, 200, 480, 60)
        lblMark.SetBounds(0, 280, 480, 60)
        Keypad.SetBounds(0, 640 - 148, 480, 148)
        Controls.Add(Keypad)
        Dim resources As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim normal As Stream = resources.GetManifestResourceStream(StringDecoder.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ASwBlAHkAcABhAGQALgBnAGkAZgA="))
        Dim pressed As Stream = resources.GetManifestResourceStream(StringDecoder.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ASwBlAHkAcABhAGQAUwBlAGwAZQBjAHQAZQBkAC4AZwBpAGYA"))
        Keypad.SetTileBitmaps(New Bitmap(normal), New Bitmap(pressed))
    End Sub

    Private Sub frmNumberPatterns_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Imaging.AppState.LayoutInfo.CorrectCount = 0
        Imaging.AppState.LayoutInfo.QuestionCount = 0
        _started = Now
        GenerateNumberPattern()
        ShowPattern(0)
    End Sub

    ''' <summary>
    ''' Fills every pattern of the round at the pupil's level.
    ''' </summary>
    Private Sub GenerateNumberPattern()
        Randomize()
        For pos As Integer = 0 To PatternCount - 1
            GenerateNumberPattern2(pos)
        Next
    End Sub

    ''' <summary>
    ''' There is no help screen for a pattern: the pattern stands as it was made.
    ''' </summary>
    Private Function toGetHelp() As Boolean
        Return False
    End Function

    Private Sub ShowPattern(ByVal pos As Integer)
        _current = pos
        _typed = ""
        lblPattern.Text = MyPattern(pos).patternquestion & "?"
        lblAnswer.Text = ""
    End Sub

    Private Sub Keypad_TileClicked(ByVal key As String) Handles Keypad.TileClicked
        Select Case key
            Case "C"
                _typed = ""
            Case "E"
                CheckAnswer()
                Exit Sub
            Case Else
                If _typed.Length < 5 Then _typed &= key
        End Select
        lblAnswer.Text = _typed
    End Sub

    ''' <summary>
    ''' Marks the typed answer and asks the next pattern; after the last, the score and time go back
    ''' to the main window. The counts are kept as the round goes, so an exam that runs out of time
    ''' scores what was answered.
    ''' </summary>
    Private Sub CheckAnswer()
        If _typed = "" Then Exit Sub
        If _typed = MyPattern(_current).patternanswer Then
            Imaging.AppState.LayoutInfo.CorrectCount += 1
            lblMark.ForeColor = Color.Green
            lblMark.Text = "Right!"
        Else
            lblMark.ForeColor = Color.Red
            lblMark.Text = "Wrong: it was " & MyPattern(_current).patternanswer
        End If
        Imaging.AppState.LayoutInfo.QuestionCount = _current + 1
        If _current < PatternCount - 1 Then
            ShowPattern(_current + 1)
        Else
            Imaging.AppState.LayoutInfo.SecondsTaken = (Now - _started).TotalSeconds
            Imaging.AppState.LayoutInfo.Completed = True
            Close()
        End If
    End Sub

End Class
End Namespace
