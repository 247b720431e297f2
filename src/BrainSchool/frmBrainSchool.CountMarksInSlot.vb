' Counts, for one pupil record in Global.Imaging.AppState.PupilRecords, how many of its twenty
' exercise grades hold a given mark at a fixed slot. There is one function each for slots 3, 4 and
' 5. Each function takes the record index as an Object and converts it with CInt for every test.
' It compares the slot element of Exercise01Grade through Exercise20Grade with the string returned
' by StringDecoder.TextCodec.Decode for the same encoded literal. The functions keep no state of
' their own and read the shared pupil records afresh, so they may be called in any order and
' reflect the records as they stand at the call.
Imports System.Math

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region " Methods "

#Region " Update methods "

    ''' <summary>
    ''' Returns a value from 0 to 20, adding one for each exercise whose element at position 3
    ''' matches the decoded mark. If only Exercise01Grade(3) and Exercise07Grade(3) match, two tests
    ''' add 1 and the function returns 2. The index must convert with CInt to a valid position in
    ''' PupilRecords. CInt rounds a fractional number to the nearest integer, with halves going to
    ''' even, so 2.5 gives 2. It throws InvalidCastException for a value it cannot convert.
    ''' </summary>
    Private Function CountMarksInSlot3(ByVal index As Object) As Integer
        ' Integer locals start at 0 in Visual Basic, so a record with no matches returns 0 without
        ' an explicit assignment.
        Dim count As Integer
        ' Each test looks the record up again and decodes the literal again. The tests are
        ' independent, so their order has no effect on the sum. A grade indexed past its end
        ' throws rather than counting as no match.
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise01Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise02Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise03Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise04Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise05Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise06Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise07Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise08Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise09Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise10Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise11Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise12Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise13Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise14Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise15Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise16Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise17Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise18Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise19Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise20Grade(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        ' The count only rises in steps of one, once per test, so it never exceeds the twenty
        ' tests above.
        Return count
    End Function

    ''' <summary>
    ''' Gives the same count as CountMarksInSlot3 but reads position 4, so position 4 must exist in
    ''' every exercise grade of the record for the call to return.
    ''' </summary>
    Private Function CountMarksInSlot4(ByVal index As Object) As Integer
        Dim count As Integer
        ' Only the index applied to each ExerciseNNGrade differs from the slot 3 version. An
        ' exercise added to the records is counted only if a matching test appears in each of the
        ' three functions.
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise01Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise02Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise03Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise04Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise05Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise06Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise07Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise08Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise09Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise10Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise11Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise12Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise13Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise14Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise15Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise16Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise17Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise18Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise19Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise20Grade(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        ' The result again lies from 0 to 20. For example, matches on Exercise02Grade(4),
        ' Exercise10Grade(4) and Exercise20Grade(4) return 3.
        Return count
    End Function

    ''' <summary>
    ''' Gives the same count at position 5, the highest slot these functions read. Position 5 must
    ''' exist in all twenty exercise grades of the record, or the call throws before returning.
    ''' </summary>
    Private Function CountMarksInSlot5(ByVal index As Object) As Integer
        Dim count As Integer
        ' A match means equality with the decoded string as the = operator defines it for these
        ' operand types. A grade holding any other value at position 5 is simply not counted.
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise01Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise02Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise03Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise04Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise05Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise06Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise07Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise08Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise09Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise10Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise11Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise12Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise13Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise14Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise15Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise16Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise17Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise18Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise19Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.PupilRecords(CInt(index)).Exercise20Grade(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        ' Returns 20 when every exercise matches at position 5 and 0 when none does.
        Return count
    End Function

#End Region

#End Region

End Class
End Namespace
