' Three functions count how many of a pupil's twenty exercise grade fields hold a given value at
' one fixed position: position 2, 3 or 4. Each reads the record from Imaging.AppState.PupilRecords
' by the index it is given. It compares element N of Exercise01Grade through Exercise20Grade with
' the string produced by StringDecoder.TextCodec.Decode for the same literal, and returns a tally
' from 0 to 20. No state is written and the functions do not depend on each other, so they can be
' called in any order.
Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tallies matches at position 2 across all twenty grade fields of one pupil record. The index
    ''' is typed Object, so the lookup into PupilRecords is resolved at run time. There is no bounds
    ''' check here, so the index must select an existing record. Every field must also have an
    ''' element at position 2.
    ''' </summary>
    Private Function CountMatchingSlotsAt2(ByVal index As Object) As Integer
        ' An Integer local starts at zero, so a record with no matches returns 0 without any
        ' explicit reset.
        Dim count As Integer
        ' Decode runs again on each comparison, twenty times per call, and always gets the same
        ' literal. Each test adds one independently, so the order of the twenty checks does not
        ' change the result.
        If Imaging.AppState.PupilRecords(index).Exercise01Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise02Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise03Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise04Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise05Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise06Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise07Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise08Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise09Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        ' Example: if only Exercise03, Exercise07 and Exercise10 hold the decoded value at
        ' position 2, the count is 3 at this point and stays 3 unless later fields also match.
        If Imaging.AppState.PupilRecords(index).Exercise10Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise11Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise12Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise13Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise14Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise15Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise16Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise17Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise18Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise19Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        ' This is the last of the twenty fields. Adding or removing an exercise field means
        ' editing this list and the matching lists in the position 3 and position 4 functions, or
        ' their tallies stop covering the same exercises.
        If Imaging.AppState.PupilRecords(index).Exercise20Grade(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        ' Assigning to the function name sets the return value, so the result is the count of
        ' matching fields, from 0 to 20.
        CountMatchingSlotsAt2 = count
    End Function

    ''' <summary>
    ''' Same tally as the position 2 function, but it reads position 3 of each grade field. Each
    ''' field must therefore have at least four elements when counting from zero.
    ''' </summary>
    Private Function CountMatchingSlotsAt3(ByVal index As Object) As Integer
        Dim count As Integer
        ' The comparison value comes from the same literal as in the other two functions, so all
        ' three count the same marker at different positions.
        If Imaging.AppState.PupilRecords(index).Exercise01Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise02Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise03Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise04Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise05Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise06Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise07Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise08Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise09Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        ' Example: if Exercise10 is the only field whose position 3 element equals the decoded
        ' value, the function returns 1.
        If Imaging.AppState.PupilRecords(index).Exercise10Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise11Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise12Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise13Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise14Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise15Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise16Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise17Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise18Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise19Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise20Grade(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        ' Returns the position 3 tally. It is computed independently of the position 2 result, so
        ' one field can be counted by more than one function.
        CountMatchingSlotsAt3 = count
    End Function

    ''' <summary>
    ''' Same tally again, reading position 4 of each grade field. This is the highest position read
    ''' in the file, so each grade field must reach position 4 or the element lookup fails.
    ''' </summary>
    Private Function CountMatchingSlotsAt4(ByVal index As Object) As Integer
        Dim count As Integer
        ' As in the other two functions, a field counts when its position 4 element equals the
        ' decoded value exactly under the = operator. No other nearby value counts.
        If Imaging.AppState.PupilRecords(index).Exercise01Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise02Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise03Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise04Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise05Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise06Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise07Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise08Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise09Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise10Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise11Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise12Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise13Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise14Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise15Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise16Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise17Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise18Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.PupilRecords(index).Exercise19Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        ' Exercise20 closes the list of twenty fields, which keeps this result within 0 to 20.
        If Imaging.AppState.PupilRecords(index).Exercise20Grade(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        ' Returns the position 4 tally. A caller that adds up the three functions can get at most
        ' 60, twenty fields at each of three positions.
        CountMatchingSlotsAt4 = count
    End Function

End Class
End Namespace
