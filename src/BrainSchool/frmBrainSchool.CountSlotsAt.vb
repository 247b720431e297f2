' Count, for one pupil record, how many of its twenty exercise grades hold a given decoded value
' at a fixed position. There are three near-identical functions, one each for positions 3, 4 and
' 5, and they differ only in that index. Each one converts its Object argument to an Integer and
' uses it as the index into the shared Global.Imaging.AppState.PupilRecords collection. It then
' compares Exercise01Grade through Exercise20Grade at that position against the string returned by
' Global.StringDecoder.TextCodec.Decode("NAA="). The functions only read that shared state and
' write none of it, so they can be called in any order.
Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region "Private methods "

    ''' <summary>
    ''' Returns a count from 0 to 20 of how many of the selected record's twenty grade collections
    ''' have element 3 equal to the decoded value. For example, if only Exercise02Grade(3) and
    ''' Exercise17Grade(3) match, the two matching If blocks each add one and the result is 2. ABC
    ''' goes through CInt on every comparison, so a Nothing argument becomes index 0, a fractional
    ''' number is rounded to the nearest integer, and non-numeric text throws before any counting
    ''' happens.
    ''' </summary>
    Private Function CountSlotsAt3(ByVal ABC As Object) As Integer
        ' An Integer local starts at 0, so a record with no matches returns 0 without an explicit
        ' assignment.
        Dim ret As Integer
        ' The record is looked up again and Decode is called again in each of the twenty
        ' comparisons, so one call performs twenty lookups and twenty decodes. An index outside
        ' PupilRecords, or a grade collection with fewer than four elements, raises an exception
        ' here instead of returning a partial count.
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise01Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise02Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise03Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise04Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise05Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise06Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise07Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise08Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise09Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        ' Exercises 10 to 20 follow the same test, and the order of the checks does not matter
        ' because each one only adds to ret.
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise10Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise11Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise12Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise13Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise14Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise15Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise16Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise17Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise18Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise19Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise20Grade(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        ' No lower or upper bound is applied, because the twenty independent checks alone cap the
        ' total at 20.
        Return ret
    End Function
    ''' <summary>
    ''' Same counting as CountSlotsAt3, but each comparison reads element 4 of every grade
    ''' collection. Each grade collection must therefore have at least five elements, or the first
    ''' short one throws. The result again ranges from 0 to 20. For example, if every exercise holds
    ''' the decoded value at position 4, all twenty blocks add one and the result is 20.
    ''' </summary>
    Private Function CountSlotsAt4(ByVal ABC As Object) As Integer
        Dim ret As Integer
        ' The same decoded literal is used as in the position-3 function, so the three functions
        ' count the same value and differ only in which position they inspect.
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise01Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise02Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise03Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise04Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise05Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise06Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise07Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise08Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise09Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        ' Checks for exercises 10 to 20 keep the fixed index 4, so any change to the inspected
        ' position has to be made in every block of this function.
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise10Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise11Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise12Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise13Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise14Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise15Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise16Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise17Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise18Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise19Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise20Grade(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        ' Returns the number of matches at position 4. Callers comparing positions can add this to
        ' the other two counts, because each function counts independently.
        Return ret
    End Function
    ''' <summary>
    ''' Same counting as the other two functions, but it reads element 5 of each grade collection,
    ''' so each collection needs at least six elements. As in the others, the argument is converted
    ''' with CInt for every lookup, and the shared records are not changed.
    ''' </summary>
    Private Function CountSlotsAt5(ByVal ABC As Object) As Integer
        Dim ret As Integer
        ' Exercise01 through Exercise20 are each checked once in numeric order. A grade field that
        ' does not equal the decoded value contributes nothing, and no other value affects the
        ' count.
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise01Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise02Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise03Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise04Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise05Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise06Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise07Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise08Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise09Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        ' The position-5 checks continue unchanged for exercises 10 to 20.
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise10Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise11Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise12Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise13Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise14Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise15Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise16Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise17Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise18Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise19Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.PupilRecords(CInt(ABC)).Exercise20Grade(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        ' Returns the position-5 count, from 0 when no exercise matches to 20 when all of them do.
        Return ret
    End Function

#End Region

End Class
End Namespace
