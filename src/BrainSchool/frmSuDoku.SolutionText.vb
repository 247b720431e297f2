' Chooses one of five solution formatters by the number e and returns its text for d, but only
' when showing a solution is allowed.
Namespace BrainSchool
Partial Public Class frmSuDoku
    Inherits System.Windows.Forms.Form

#Region " Lösungen ausgeben "

    Private Function GetSolutionText(ByVal d As Integer, ByVal e As Integer) As String
        ' Exiting here leaves the result unset, so callers get Nothing.
        If Not CanShowSolution() Then Exit Function

        ' An e outside 0 to 4 matches no case and also yields Nothing.
        Select Case e
            Case 0
                GetSolutionText = SolutionFormat0(d)
            Case 1
                GetSolutionText = SolutionFormat1(d)
            Case 2
                GetSolutionText = SolutionFormat2(d)
            Case 3
                GetSolutionText = SolutionFormat3(d)
            Case 4
                GetSolutionText = SolutionFormat4(d)
        End Select
    End Function

#End Region

End Class
End Namespace
