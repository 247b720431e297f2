' For one pupil record in AppState.PupilRecords, these three functions count how many of the
' twenty exercise grade fields hold exactly "-" at one fixed position: position 1, 2 or 3
' respectively. Each function looks up the record chosen by tableIndex. It checks Exercise01Grade
' through Exercise20Grade in order and returns a tally from 0 to 20. The functions only read the
' shared AppState record and never write to it, and none depends on another having run first.
' While the record stays unchanged, calling them in any order or repeatedly gives the same counts.
Imports Imaging

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check in this function reads position 1 of a grade field. tableIndex is typed Object,
    ''' so its use as an index into PupilRecords is converted and resolved at run time rather than
    ''' checked by the compiler.
    ''' </summary>
    Private Function CountMatchesAtIndex12(ByVal tableIndex As Object) As Integer
        ' count starts at Integer's default of 0 and only ever grows by one per matching field, so
        ' the result can never go below 0 or above 20.
        Dim count As Integer


        ' Only an exact "-" counts. An empty value, a space or any other text at position 1 leaves
        ' count unchanged. The field must be readable at position 1 for this record, or the read
        ' fails before any count is returned.
        If AppState.PupilRecords(tableIndex).Exercise01Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise02Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise03Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise04Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise05Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise06Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise07Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise08Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise09Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise10Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise11Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise12Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise13Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise14Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise15Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise16Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise17Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise18Grade(1) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise19Grade(1) = "-" Then
            count = count + 1
        End If
        ' There is no early exit: all twenty fields are checked even when every earlier one
        ' already matched, so the result is always the full tally.
        If AppState.PupilRecords(tableIndex).Exercise20Grade(1) = "-" Then
            count = count + 1
        End If

        ' Assigning to the function name sets the return value. For example, if only
        ' Exercise05Grade and Exercise18Grade hold "-" at position 1, the two matching checks
        ' raise count from 0 to 2 and the function returns 2.
        CountMatchesAtIndex12 = count
    End Function
    ''' <summary>
    ''' Performs the same twenty-field tally as CountMatchesAtIndex12 on the same record, but every
    ''' check reads position 2 of each grade field.
    ''' </summary>
    Private Function CountMatchesAtIndex2(ByVal tableIndex As Object) As Integer
        Dim count As Integer


        ' Position 2 is compared independently of position 1. A field holding "-" at both
        ' positions is counted once here and once by CountMatchesAtIndex12.
        If AppState.PupilRecords(tableIndex).Exercise01Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise02Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise03Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise04Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise05Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise06Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise07Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise08Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise09Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise10Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise11Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise12Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise13Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise14Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise15Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise16Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise17Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise18Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise19Grade(2) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise20Grade(2) = "-" Then
            count = count + 1
        End If

        ' For example, if Exercise03Grade, Exercise07Grade and Exercise20Grade hold "-" at
        ' position 2 and the other seventeen do not, this returns 3.
        CountMatchesAtIndex2 = count
    End Function
    ''' <summary>
    ''' Performs the same tally again, this time reading position 3 of each of the twenty grade
    ''' fields for the record selected by tableIndex.
    ''' </summary>
    Private Function CountMatchesAtIndex3(ByVal tableIndex As Object) As Integer
        Dim count As Integer


        ' Each grade field must be readable at position 3 for this record, otherwise the lookup
        ' fails partway through and no count is returned.
        If AppState.PupilRecords(tableIndex).Exercise01Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise02Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise03Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise04Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise05Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise06Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise07Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise08Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise09Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise10Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise11Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise12Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise13Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise14Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise15Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise16Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise17Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise18Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise19Grade(3) = "-" Then
            count = count + 1
        End If
        If AppState.PupilRecords(tableIndex).Exercise20Grade(3) = "-" Then
            count = count + 1
        End If

        ' For example, if no field holds "-" at position 3, count keeps its starting value and
        ' this returns 0. If all twenty do, it returns 20.
        CountMatchesAtIndex3 = count
    End Function
End Class
End Namespace
