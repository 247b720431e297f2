Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts how many of the twenty slots of the entry at index hold the decoded value at element
    ''' 2. Each slot adds at most one, so the result is always between 0 and 20. It is 0 when no
    ''' slot matches.
    ''' </summary>
    Private Function CountMatchingSlotsAt2(ByVal index As Object) As Integer
        ' An Integer starts at 0, so a count with no matches needs no explicit assignment.
        Dim count As Integer
        ' The value is decoded again for every comparison, so this function makes twenty Decode
        ' calls. The checks are independent of each other, so their order does not change the
        ' result. Any new slot needs its own line here and in the two sibling functions, or the
        ' counts will disagree.
        If Imaging.AppState.LanguageTables(index).Slot1(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot2(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot3(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot4(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot5(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot6(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot7(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot8(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot9(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot10(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot11(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot12(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot13(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot14(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot15(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot16(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot17(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot18(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot19(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot20(2) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        ' Assigning to the function name sets the return value. This count of 0 to 20 is what
        ' callers receive.
        CountMatchingSlotsAt2 = count
    End Function

    ''' <summary>
    ''' Same as the element 2 count, but each slot is read at element 3. The value, the twenty slots
    ''' and the 0 to 20 range are the same, so the three functions must be changed together.
    ''' </summary>
    Private Function CountMatchingSlotsAt3(ByVal index As Object) As Integer
        Dim count As Integer
        If Imaging.AppState.LanguageTables(index).Slot1(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot2(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot3(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot4(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot5(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot6(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot7(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot8(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot9(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot10(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot11(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot12(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot13(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot14(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot15(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot16(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot17(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot18(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot19(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot20(3) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        CountMatchingSlotsAt3 = count
    End Function

    ''' <summary>
    ''' Same as the element 2 count, but each slot is read at element 4. The rules for index, range
    ''' and slot list match the other two functions.
    ''' </summary>
    Private Function CountMatchingSlotsAt4(ByVal index As Object) As Integer
        Dim count As Integer
        ' Every slot here is read at element 4. A line that reads a different element would still
        ' compile but would make this count differ from the other two.
        If Imaging.AppState.LanguageTables(index).Slot1(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot2(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot3(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot4(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot5(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot6(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot7(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot8(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot9(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot10(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot11(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot12(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot13(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot14(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot15(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot16(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot17(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot18(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot19(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        If Imaging.AppState.LanguageTables(index).Slot20(4) = StringDecoder.TextCodec.Decode("MAA=") Then count += 1
        CountMatchingSlotsAt4 = count
    End Function

End Class
End Namespace
