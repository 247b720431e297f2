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
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise01Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise02Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise03Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise04Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise05Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise06Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise07Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise08Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise09Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise10Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise11Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise12Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise13Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise14Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise15Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise16Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise17Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise18Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise19Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise20Score3(3) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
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
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise01Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise02Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise03Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise04Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise05Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise06Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise07Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise08Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise09Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise10Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise11Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise12Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise13Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise14Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise15Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise16Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise17Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise18Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise19Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise20Score3(4) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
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
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise01Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise02Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise03Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise04Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise05Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise06Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise07Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise08Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise09Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise10Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise11Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise12Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise13Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise14Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise15Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise16Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise17Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise18Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise19Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        If Global.Imaging.AppState.LanguageTables(CInt(index)).Exercise20Score3(5) = StringDecoder.TextCodec.Decode("MQA=") Then count += 1
        Return count
    End Function

#End Region

#End Region

End Class
End Namespace
