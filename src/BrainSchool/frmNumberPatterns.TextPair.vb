' Gives the whole form its KeypadRoundForm base, typed to the form itself, and declares a private
' question and answer string pair.
Namespace BrainSchool
Partial Public Class frmNumberPatterns
    Inherits KeypadRoundForm(Of frmNumberPatterns)

    Private Structure TextPair
        Dim patternquestion As String
        Dim patternanswer As String
    End Structure
End Class
End Namespace
