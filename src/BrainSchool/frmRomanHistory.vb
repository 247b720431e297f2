' Declares three private value-type records inside the partial form class, each only public fields
' with no behaviour; a default instance holds Nothing strings, False flags and a zero number.
Namespace BrainSchool
Partial Public Class frmRomanHistory
    Inherits GameForm(Of frmRomanHistory)

    Private Structure FlaggedText

        Public Flag As Boolean
        Public Text As String

    End Structure

    ''' <summary>
    ''' Like FlaggedText with an added Integer field.
    ''' </summary>
    Private Structure FlaggedNumberedText

        Public Flag As Boolean
        Public Text As String
        Public Number As Integer

    End Structure

    ''' <summary>
    ''' Assigning a TextRecord copies all twelve fields, so changing the copy leaves the original as
    ''' it was.
    ''' </summary>
    Private Structure TextRecord

        Public Text1 As String
        Public Text2 As String
        Public Text3 As String
        Public Text4 As String
        Public Text5 As String
        Public Text6 As String
        Public Text7 As String
        Public Text8 As String
        Public Text9 As String
        Public Text10 As String
        Public Flag As Boolean
        Public Text11 As String

    End Structure

End Class
End Namespace
