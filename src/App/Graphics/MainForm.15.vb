Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts how many of the twenty rows in the chosen table hold this function's target value at
    ''' slot 5. The result is always between 0 and 20. For example, if only Row03, Row07 and Row19
    ''' match, it returns 3. Every row is checked with no early exit, so the count is a true total,
    ''' not a yes/no answer.
    ''' </summary>
    Private Function CountMatchesInSlot5(ByVal tableIndex As Object) As Integer
        ' No explicit start value is needed, because a local Integer begins at 0 in VB. A table
        ' with no matches therefore returns 0.
        Dim count As Integer
        ' Because tableIndex is typed As Object, the lookup into LanguageTables is resolved at run
        ' time. A value of the wrong type, or an index the table list does not hold, shows up only
        ' when this runs. The literal is decoded again in each of the twenty checks, and the table
        ' is looked up again for each row.
        If (Imaging.AppState.LanguageTables(tableIndex).Row01(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row02(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row03(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row04(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row05(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row06(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row07(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row08(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row09(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row10(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row11(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row12(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row13(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row14(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row15(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row16(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row17(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row18(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row19(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row20(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        ' If rows are ever added or removed, all three counting functions need the same change, or
        ' the summaries built from them will disagree.
        Return count
    End Function
    ''' <summary>
    ''' Works like CountMatchesInSlot5 but checks slot 1 against a different encoded literal. Its
    ''' range and example are the same: 0 to 20, and three matching rows give 3.
    ''' </summary>
    Private Function CountMatchesInSlot1(ByVal tableIndex As Object) As Integer
        Dim count As Integer
        ' This literal is the same one used by CountMatchesInSlot2. If one changes, check whether
        ' the other should change with it.
        If (Imaging.AppState.LanguageTables(tableIndex).Row01(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row02(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row03(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row04(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row05(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row06(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row07(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row08(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row09(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row10(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row11(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row12(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row13(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row14(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row15(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row16(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row17(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row18(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row19(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row20(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        Return count
    End Function
    ''' <summary>
    ''' Same as CountMatchesInSlot1 with the same target literal, but it reads slot 2 of each row,
    ''' so the two counts can differ for the same table.
    ''' </summary>
    Private Function CountMatchesInSlot2(ByVal tableIndex As Object) As Integer
        Dim count As Integer
        If (Imaging.AppState.LanguageTables(tableIndex).Row01(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row02(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row03(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row04(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row05(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row06(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row07(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row08(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row09(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row10(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row11(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row12(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row13(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row14(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row15(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row16(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row17(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row18(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row19(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.LanguageTables(tableIndex).Row20(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        ' Slot 1 and slot 2 are counted separately and never added together here. Any combined
        ' figure is left to the caller.
        Return count
    End Function

End Class
End Namespace
