Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region "Grade counts"
    ' The counts the reports call that the tree lacks, in the pattern of the others: how many of the
    ' twenty games hold a grade at one level position.
    Private Function CountMatchingSlotsAt5(ByVal index As Object) As Integer
        Return CountGrades(index, 5, StringDecoder.TextCodec.Decode("MAA="))
    End Function

    Private Function CountMatchingSlotsAt1(ByVal index As Object) As Integer
        Return CountGrades(index, 1, StringDecoder.TextCodec.Decode("MAA="))
    End Function

    Private Function CountMarksInSlot2(ByVal index As Object) As Integer
        Return CountGrades(index, 2, StringDecoder.TextCodec.Decode("MQA="))
    End Function

    Private Function CountMarksInSlot1(ByVal index As Object) As Integer
        Return CountGrades(index, 1, StringDecoder.TextCodec.Decode("MQA="))
    End Function

    Private Function CountMatchesInPosition5(ByVal index As Object) As Integer
        Return CountGrades(index, 5, "2")
    End Function

    Private Function CountMatchesAtIndex4(ByVal index As Object) As Integer
        Return CountGrades(index, 4, "2")
    End Function

    Private Function CountMatchesInPosition3(ByVal index As Object) As Integer
        Return CountGrades(index, 3, "2")
    End Function

    Private Function CountMatchesInPosition2(ByVal index As Object) As Integer
        Return CountGrades(index, 2, "2")
    End Function

    Private Function CountMatchesInPosition1(ByVal index As Object) As Integer
        Return CountGrades(index, 1, "2")
    End Function

    Private Function CountMatchesAtIndex1(ByVal index As Object) As Integer
        Return CountGrades(index, 1, StringDecoder.TextCodec.Decode("MwA="))
    End Function

    Private Function CountSixthRowSlot5(ByVal index As Object) As Integer
        Return CountGrades(index, 5, "-")
    End Function

    Private Function CountSixthRowSlot4(ByVal index As Object) As Integer
        Return CountGrades(index, 4, "-")
    End Function

    Private Function CountGrades(ByVal index As Object, ByVal position As Integer, ByVal grade As String) As Integer
        Dim record As ValueType = Imaging.AppState.PupilRecords(CInt(index))
        For game As Integer = 1 To 20
            Dim grades() As String = CType(record.GetType().GetField("Exercise" & game.ToString("00") & "Grade").GetValue(record), String())
            If grades(position) = grade Then CountGrades += 1
        Next
    End Function

    Private Function FormatScore(ByVal score As Double) As String
        Return FormatNumber(score, 0, TriState.True, TriState.False, TriState.True)
    End Function
#End Region

End Class
End Namespace
