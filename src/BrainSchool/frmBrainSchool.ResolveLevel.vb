' Maps an activity name to a progress level for the pupil selected by AppState.CurrentPupil,
' reading that pupil's entry in AppState.PupilRecords. The name is matched in turn against twenty
' decoded literals. Each match reads its own pair of Boolean arrays, one of completion flags and
' one of unlock flags, at indices 1 to 5. The unlock flag at index 1 decides whether an activity
' with no completed level reports -1. The completion flags then raise the result to the highest
' completed index. The function writes no state and only reads PupilRecords for a name that
' matches a case.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports StringDecoder

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns the highest level index from 1 to 5 whose flag is set for the named activity in the
    ''' table selected by AppState.CurrentPupil. Returns -1 when Available(1) is false and no level flag
    ''' is set, and 0 otherwise.
    ''' </summary>
    Private Function ResolveLevel(ByVal activityName As String) As Integer
        ' level is assigned only inside a matched case, so it keeps the Integer default of 0 when
        ' activityName matches none of the twenty names.
        Dim level As Integer

        ' Case expressions are evaluated top to bottom until one matches, so TextCodec.Decode runs
        ' once for each case tested. A name handled near the end of the list costs up to twenty
        ' decodes per call, and a name that matches nothing costs all twenty.
        Select Case activityName
            ' The decoded text is the exact name this case answers to. If the literal is changed
            ' without changing the names passed in, that activity falls through every case and
            ' returns 0 without reading any flags.
            Case StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA")
                ' This sets the provisional result for an activity whose first level is not
                ' completed. It stays 0 unless the next line lowers it to -1.
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise01Completed(1) Then level = 0
                ' This runs after the completion check, so a locked first level wins over it. With
                ' Unlocked(1) False the provisional result is -1 whatever Completed(1) holds, and
                ' only the loop below can raise it again.
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise01Unlocked(1) Then level = -1

                ' Index 0 of either array is never read here. The Completed array must have an
                ' upper bound of at least 5, or the loop throws IndexOutOfRangeException at the
                ' first index past its end.
                For index As Integer = 1 To 5
                    ' Each later true flag overwrites the value set by an earlier one, so the
                    ' result is the highest completed index even when levels are skipped. Example:
                    ' Completed(1) True, (2) False, (3) True, (4) and (5) False gives 3. All False
                    ' with Unlocked(1) False leaves -1. Completed(2) True with Unlocked(1) False
                    ' gives 2, so any completed level overrides the lock.
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise01Completed(index) Then level = index
                Next index
            ' Same steps as the first case, using the Exercise02 arrays. Every case below follows
            ' this pattern with its own numbered pair of arrays. An edit to the availability order
            ' or the loop bounds has to be made in all twenty cases to keep results consistent.
            Case StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA==")
                ' PupilRecords(CurrentPupil) is looked up again on each of the seven reads in a
                ' case. A CurrentPupil outside the bounds of PupilRecords throws at the first
                ' read. That happens only for a name that matches a case, because unmatched names
                ' never touch the records.
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise02Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise02Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise02Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise03Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise03Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise03Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise04Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise04Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise04Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise05Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise05Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise05Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA=")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise06Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise06Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise06Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise07Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise07Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise07Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise08Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise08Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise08Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA==")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise09Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise09Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise09Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise10Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise10Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise10Completed(index) Then level = index
                Next index
            ' The array number rises by one with each case, from 01 at the first case to 20 at the
            ' last. An inserted or reordered case has to keep its name paired with the right
            ' numbered arrays, or it will report another activity's progress.
            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise11Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise11Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise11Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise12Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise12Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise12Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise13Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise13Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise13Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise14Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise14Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise14Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise15Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise15Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise15Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise16Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise16Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise16Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise17Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise17Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise17Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise18Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise18Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise18Completed(index) Then level = index
                Next index
            Case StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise19Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise19Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise19Completed(index) Then level = index
                Next index
            ' This is the last name checked. Its arrays follow the same rule, so Unlocked(1) False
            ' with no completed level gives -1, and Completed(5) True gives 5 regardless of the
            ' other flags.
            Case StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA")
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise20Completed(1) Then level = 0
                If Not Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise20Unlocked(1) Then level = -1

                For index As Integer = 1 To 5
                    If Global.Imaging.AppState.PupilRecords(Global.Imaging.AppState.CurrentPupil).Exercise20Completed(index) Then level = index
                Next index
        End Select

        ' The result always lies in -1 to 5. It is -1 only through an unlock flag at index 1, 1 to
        ' 5 only through the completion loop, and 0 otherwise. Code that uses the value as an
        ' array index must handle -1 before indexing.
        Return level
    End Function

End Class
End Namespace
