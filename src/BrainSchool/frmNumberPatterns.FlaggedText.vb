' Private value type pairing a Boolean flag with a text string.
Namespace BrainSchool
Partial Public Class frmNumberPatterns

    Private Structure FlaggedText
        Dim Flag As Boolean
        Dim Text As String
    End Structure


End Class
End Namespace
