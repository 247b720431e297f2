Imports System.IO

Namespace BrainSchool
    ''' <summary>
    ''' A round of questions asked one at a time on the form, each answered on the program's digit
    ''' keypad and marked right or wrong; after the last, the score and time go back to the main
    ''' window. The counts are kept as the round goes, so an exam that runs out of time scores what
    ''' was answered.
    ''' </summary>
    Public MustInherit Class KeypadRoundForm(Of TForm As {KeypadRoundForm(Of TForm), New})
        Inherits GameForm(Of TForm)

        ''' <summary>
        ''' How many questions a round asks.
        ''' </summary>
        Protected Const PatternCount As Integer = 10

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

        Private Sub KeypadRoundForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Imaging.AppState.RoundState.CorrectCount = 0
            Imaging.AppState.RoundState.QuestionCount = 0
            _started = Now
            MakeRound()
            ShowPattern(0)
        End Sub

        ''' <summary>
        ''' Makes every question of the round at the pupil's level.
        ''' </summary>
        Protected MustOverride Sub MakeRound()

        ''' <summary>
        ''' The question at pos as the form shows it, before the "?", and the answer to type.
        ''' </summary>
        Protected MustOverride Function Question(ByVal pos As Integer) As String
        Protected MustOverride Function Answer(ByVal pos As Integer) As String

        Private Sub ShowPattern(ByVal pos As Integer)
            _current = pos
            _typed = ""
            lblPattern.Text = Question(pos) & "?"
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
        ''' Marks the typed answer and asks the next question; after the last, the score and time go
        ''' back to the main window.
        ''' </summary>
        Private Sub CheckAnswer()
            If _typed = "" Then Exit Sub
            If _typed = Answer(_current) Then
                Imaging.AppState.RoundState.CorrectCount += 1
                lblMark.ForeColor = Color.Green
                lblMark.Text = "Right!"
            Else
                lblMark.ForeColor = Color.Red
                lblMark.Text = "Wrong: it was " & Answer(_current)
            End If
            Imaging.AppState.RoundState.QuestionCount = _current + 1
            If _current < PatternCount - 1 Then
                ShowPattern(_current + 1)
            Else
                Imaging.AppState.RoundState.SecondsTaken = (Now - _started).TotalSeconds
                Imaging.AppState.RoundState.Completed = True
                Close()
            End If
        End Sub
    End Class
End Namespace
