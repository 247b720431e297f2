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
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry01(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry02(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry03(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry04(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry05(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry06(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry07(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry08(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry09(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry10(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry11(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry12(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry13(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry14(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry15(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry16(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry17(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry18(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry19(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry20(2) = StringDecoder.TextCodec.Decode("MwA=")) Then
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
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry01(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry02(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry03(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry04(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry05(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry06(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry07(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry08(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry09(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry10(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry11(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry12(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry13(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry14(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry15(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry16(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry17(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry18(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry19(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry20(3) = StringDecoder.TextCodec.Decode("MwA=")) Then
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
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry01(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry02(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry03(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry04(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry05(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry06(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry07(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry08(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry09(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry10(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry11(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry12(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry13(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry14(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry15(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry16(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry17(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry18(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry19(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        If (Global.Imaging.AppState.LanguageTables(CInt(tableIndex)).Entry20(4) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count = count + 1
        End If
        ' Returns the number of entries with the marker at index 4, in the range 0 to 20.
        Return count
    End Function

End Class
End Namespace
