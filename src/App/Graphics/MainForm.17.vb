Imports Imaging

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts how many of the twenty columns, Column01 to Column20, in the chosen table hold
    ''' exactly "-" at element 1. Each column is tested once, so the result is always between 0 and
    ''' 20. The table is looked up again for every column, so tableIndex must name an existing
    ''' table. An index with no table makes the first lookup fail instead of giving 0.
    ''' </summary>
    Private Function CountMatchesAtIndex12(ByVal tableIndex As Object) As Integer
        ' An Integer starts at 0, so a table with no dash at this element returns 0.
        Dim count As Integer


        ' Only an exact "-" counts; a blank, a space or any other value here leaves the count
        ' unchanged. For example, dashes in Column03 and Column17 only give 2.
        If AppState.LanguageTables(tableIndex).Exercise01Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise02Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise03Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise04Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise05Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise06Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise07Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise08Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise09Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise10Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise11Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise12Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise13Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise14Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise15Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise16Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise17Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise18Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise19Score3(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise20Score3(1) = "-" Then
            count = count + 1
        End If

        ' Assigning to the function name sets the return value. If any lookup above throws, no
        ' partial count is returned.
        CountMatchesAtIndex12 = count
    End Function
    ''' <summary>
    ''' Same count as CountMatchesAtIndex12, but at element 2. The result still stays within 0 to
    ''' 20.
    ''' </summary>
    Private Function CountMatchesAtIndex2(ByVal tableIndex As Object) As Integer
        Dim count As Integer


        If AppState.LanguageTables(tableIndex).Exercise01Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise02Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise03Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise04Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise05Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise06Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise07Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise08Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise09Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise10Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise11Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise12Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise13Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise14Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise15Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise16Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise17Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise18Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise19Score3(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise20Score3(2) = "-" Then
            count = count + 1
        End If

        CountMatchesAtIndex2 = count
    End Function
    ''' <summary>
    ''' Same count again at element 3. The three functions differ only in the element number, so a
    ''' change to the column list or the dash test must be made in all three.
    ''' </summary>
    Private Function CountMatchesAtIndex3(ByVal tableIndex As Object) As Integer
        Dim count As Integer


        If AppState.LanguageTables(tableIndex).Exercise01Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise02Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise03Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise04Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise05Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise06Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise07Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise08Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise09Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise10Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise11Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise12Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise13Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise14Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise15Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise16Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise17Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise18Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise19Score3(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Exercise20Score3(3) = "-" Then
            count = count + 1
        End If

        CountMatchesAtIndex3 = count
    End Function
End Class
End Namespace
