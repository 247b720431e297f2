Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Counts how many of the twenty entries in the chosen table hold the decoded marker at index
    ''' 2. Each entry is checked once and counts at most once, so the result is always between 0 and
    ''' 20. For example, if Entry03, Entry07 and Entry20 match at index 2, the result is 3.
    ''' </summary>
    Private Function CountSlotTwoMatches(ByVal tableIndex As Object) As Integer
        ' An Integer local starts at 0, so a table with no matches returns 0 without any extra
        ' setup.
        Dim count As Integer
        ' CInt runs on every comparison, so a tableIndex that cannot convert to Integer throws
        ' InvalidCastException here, before anything is counted. A fractional value is rounded to
        ' the nearest even integer, so 2.5 reads table 2 and 3.5 reads table 4.
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise01Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise02Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise03Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise04Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise05Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise06Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise07Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise08Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise09Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise10Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise11Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise12Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise13Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise14Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise15Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise16Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise17Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise18Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise19Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise20Grade(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        ' The result depends only on index 2, so a match at index 3 or 4 of the same entry is not
        ' counted here.
        Return count
    End Function
    ''' <summary>
    ''' Same count as CountSlotTwoMatches, but at index 3. The checks run in the same order, Entry01
    ''' through Entry20, so all three counts use the same entries in the same order.
    ''' </summary>
    Private Function CountSlotThreeMatches(ByVal tableIndex As Object) As Integer
        Dim count As Integer
        ' The marker is decoded again for each comparison, so all sixty checks across the three
        ' functions compare against the same decoded value only as long as the Decode call returns
        ' the same result for the same input.
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise01Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise02Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise03Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise04Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise05Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise06Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise07Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise08Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise09Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise10Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise11Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise12Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise13Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise14Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise15Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise16Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise17Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise18Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise19Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise20Grade(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        Return count
    End Function
    ''' <summary>
    ''' Same count as the other two functions, but at index 4. A caller that adds the three results
    ''' gets a total between 0 and 60. One entry can add up to 3 to that total when it holds the
    ''' marker at all three indexes.
    ''' </summary>
    Private Function CountSlotFourMatches(ByVal tableIndex As Object) As Integer
        Dim count As Integer
        ' Changing the index here changes only this function's count. Keep it in step with the
        ' position the screen's results expect for this count.
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise01Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise02Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise03Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise04Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise05Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise06Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise07Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise08Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise09Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise10Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise11Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise12Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise13Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise14Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise15Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise16Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise17Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise18Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise19Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.PupilRecords(CInt(tableIndex)).Exercise20Grade(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        ' Returns the number of entries with the marker at index 4, in the range 0 to 20.
        Return count
    End Function

End Class
End Namespace
