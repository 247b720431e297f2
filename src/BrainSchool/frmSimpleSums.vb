Namespace BrainSchool
    ''' <summary>
    ''' Simple Sums: a round of ten sums, two numbers to add, that grow with the level up to ten times
    ''' it; the exams ask them at level 3.
    ''' </summary>
    Public Class frmSimpleSums
        Inherits KeypadRoundForm(Of frmSimpleSums)

        Private ReadOnly _sums(PatternCount - 1) As String
        Private ReadOnly _totals(PatternCount - 1) As String

        Public Sub New()
            Text = "Simple Sums"
        End Sub

        Protected Overrides Sub MakeRound()
            Randomize()
            Dim largest As Integer = 10 * Imaging.AppState.RoundState.Level
            For pos As Integer = 0 To PatternCount - 1
                Dim first As Integer = CInt(Int(Rnd() * largest)) + 1
                Dim second As Integer = CInt(Int(Rnd() * largest)) + 1
                _sums(pos) = first & " + " & second & " = "
                _totals(pos) = CStr(first + second)
            Next
        End Sub

        Protected Overrides Function Question(ByVal pos As Integer) As String
            Return _sums(pos)
        End Function

        Protected Overrides Function Answer(ByVal pos As Integer) As String
            Return _totals(pos)
        End Function
    End Class
End Namespace
