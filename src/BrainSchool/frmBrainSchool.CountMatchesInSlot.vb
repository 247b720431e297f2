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
        ' Because tableIndex is typed As Object, the lookup into PupilRecords is resolved at run
        ' time. A value of the wrong type, or an index the table list does not hold, shows up only
        ' when this runs. The literal is decoded again in each of the twenty checks, and the table
        ' is looked up again for each row.
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise01Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise02Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise03Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise04Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise05Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise06Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise07Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise08Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise09Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise10Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise11Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise12Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise13Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise14Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise15Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise16Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise17Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise18Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise19Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise20Grade(5) = StringDecoder.TextCodec.Decode("MwA=")) Then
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
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise01Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise02Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise03Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise04Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise05Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise06Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise07Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise08Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise09Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise10Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise11Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise12Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise13Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise14Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise15Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise16Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise17Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise18Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise19Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise20Grade(1) = StringDecoder.TextCodec.Decode("NAA=")) Then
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
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise01Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise02Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise03Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise04Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise05Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise06Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise07Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise08Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise09Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise10Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise11Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise12Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise13Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise14Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise15Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise16Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise17Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise18Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise19Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        If (Imaging.AppState.PupilRecords(tableIndex).Exercise20Grade(2) = StringDecoder.TextCodec.Decode("NAA=")) Then
            count += 1
        End If
        ' Slot 1 and slot 2 are counted separately and never added together here. Any combined
        ' figure is left to the caller.
        Return count
    End Function

End Class
End Namespace
