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
        If AppState.LanguageTables(tableIndex).Column01(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column02(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column03(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column04(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column05(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column06(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column07(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column08(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column09(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column10(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column11(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column12(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column13(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column14(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column15(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column16(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column17(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column18(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column19(1) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column20(1) = "-" Then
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


        If AppState.LanguageTables(tableIndex).Column01(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column02(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column03(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column04(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column05(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column06(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column07(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column08(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column09(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column10(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column11(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column12(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column13(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column14(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column15(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column16(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column17(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column18(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column19(2) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column20(2) = "-" Then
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


        If AppState.LanguageTables(tableIndex).Column01(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column02(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column03(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column04(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column05(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column06(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column07(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column08(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column09(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column10(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column11(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column12(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column13(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column14(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column15(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column16(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column17(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column18(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column19(3) = "-" Then
            count = count + 1
        End If
        If AppState.LanguageTables(tableIndex).Column20(3) = "-" Then
            count = count + 1
        End If

        CountMatchesAtIndex3 = count
    End Function
End Class
End Namespace
