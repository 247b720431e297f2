Imports System.Math

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region " Méthodes "

#Region " Méthodes de mise à jour "

    ''' <summary>
    ''' The index comes in as Object and is converted with CInt on every line, so a Nothing argument
    ''' selects row 0, a fractional value is rounded to the nearest even integer (2.5 becomes 2),
    ''' and a value that cannot convert throws before any counting starts.
    ''' </summary>
    Private Function CountMarksInSlot3(ByVal index As Object) As Integer
        ' The count starts at zero and rises by at most one per list, so the result always lies
        ' between 0 and 20.
        Dim count As Integer
        ' Each line compares position 3 of one list with the decoded marker text. With VB string
        ' equality, an entry that is Nothing compares as an empty string rather than throwing.
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry01(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry02(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry03(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry04(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry05(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry06(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry07(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry08(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry09(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry10(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry11(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry12(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry13(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry14(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry15(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry16(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry17(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry18(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry19(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry20(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        ' Adding a twenty-first list means adding a line here and in both sibling functions, or
        ' the three slot counts stop covering the same lists.
        Return count
    End Function

    ''' <summary>
    ''' This is the same count as the slot 3 version, reading position 4 of each list. The three
    ''' functions differ only in that position, so an edit to one must be made in all three.
    ''' </summary>
    Private Function CountMarksInSlot4(ByVal index As Object) As Integer
        Dim count As Integer
        ' Position 4 must stay the same on all twenty lines, or the count mixes categories from
        ' different slots.
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry01(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry02(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry03(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry04(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry05(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry06(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry07(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry08(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry09(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry10(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry11(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry12(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry13(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry14(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry15(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry16(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry17(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry18(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry19(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry20(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        ' The result ranges from 0 to 20, for example 7 when seven of the twenty lists carry the
        ' marker at position 4.
        Return count
    End Function

    ''' <summary>
    ''' This is the slot 5 counterpart, with the same conversion and comparison rules as the slot 3
    ''' and slot 4 versions.
    ''' </summary>
    Private Function CountMarksInSlot5(ByVal index As Object) As Integer
        Dim count As Integer
        ' Position 5 must stay the same on all twenty lines, for the same reason as in the other
        ' two slots.
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry01(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry02(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry03(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry04(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry05(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry06(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry07(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry08(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry09(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry10(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry11(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry12(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry13(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry14(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry15(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry16(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry17(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry18(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry19(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Entry20(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        Return count
    End Function

#End Region

#End Region

End Class
End Namespace
