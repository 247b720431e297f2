Imports System.Math
Imports RedBit.Multimedia.Audio
Imports System.Drawing.Drawing2D
Imports StringDecoder

Namespace App.Graphics
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns the highest level index from 1 to 5 whose flag is set for the named activity in the
    ''' table selected by AppState.RowCount. Returns -1 when Available(1) is false and no level flag
    ''' is set, and 0 otherwise.
    ''' </summary>
    Private Function ResolveLevel(ByVal activityName As String) As Integer
        ' Starts at 0, so a name that matches no case below returns 0, not -1.
        Dim level As Integer

        ' Each case key is produced by TextCodec.Decode at run time. Cases are tried in order
        ' until one equals activityName, so a later case's key is decoded only when every earlier
        ' key failed to match.
        Select Case activityName
            Case StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA")
                ' This only states the 0 outcome explicitly. The loop below replaces it as soon as
                ' any level flag is set.
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity01Levels(1) Then level = 0
                ' This runs after the 0 check, so an unavailable activity reports -1. The value
                ' survives only if the loop finds no level flag set. For example, Available(1)
                ' false with Levels(2) true still returns 2.
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity01Available(1) Then level = -1

                ' Indexes 1 through 5 are read and index 0 never is, so every Levels array must
                ' have an upper bound of at least 5. A shorter array throws
                ' IndexOutOfRangeException.
                For index As Integer = 1 To 5
                    ' Each set flag overwrites level, so the last true index wins and gaps are
                    ' ignored. For example, flags 1 to 5 of True, True, False, True, False give 4.
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity01Levels(index) Then level = index
                Next index
            ' Same steps as the first case, using the Activity02 arrays. Every case below follows
            ' this pattern with its own numbered pair of arrays. An edit to the availability order
            ' or the loop bounds has to be made in all twenty cases to keep results consistent.
            Case StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA==")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity02Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity02Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity02Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity03Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity03Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity03Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity04Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity04Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity04Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity05Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity05Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity05Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA=")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity06Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity06Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity06Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity07Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity07Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity07Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity08Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity08Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity08Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA==")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity09Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity09Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity09Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity10Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity10Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity10Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity11Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity11Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity11Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity12Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity12Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity12Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity13Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity13Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity13Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity14Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity14Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity14Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity15Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity15Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity15Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity16Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity16Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity16Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity17Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity17Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity17Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity18Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity18Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity18Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity19Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity19Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity19Levels(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA")
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity20Levels(1) Then level = 0
                If Not Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity20Available(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.LanguageTables(Global.Imaging.AppState.RowCount).Activity20Levels(index) Then level = index
                Next index
        End Select

        ' The result is always -1, 0 or a value from 1 to 5.
        Return level
    End Function

End Class
End Namespace
