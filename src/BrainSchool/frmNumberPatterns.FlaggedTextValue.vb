' Private value type holding a Boolean flag, a string and an integer together.
Namespace BrainSchool
Partial Public Class frmNumberPatterns

    Private Structure FlaggedTextValue
        ''' <summary>
        ''' In a Structure, Dim fields are Public, so this field has the same access as Text.
        ''' </summary>
        Dim Flag As Boolean
        Public Text As String
        Dim Value As Integer
    End Structure


End Class
End Namespace
