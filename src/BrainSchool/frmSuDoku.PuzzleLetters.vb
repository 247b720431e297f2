' Turns a row number and a position into text by reading one of five indexed sources and
' converting the entry with CStr.
Namespace BrainSchool
Partial Public Class frmSuDoku
    Inherits System.Windows.Forms.Form

#Region "letters"
    Private Function XF95eXF98u(ByVal work As Integer, ByVal zeile As Integer) As String
        Dim spalte As String
        ' A row outside 0 to 4 matches no case, so spalte stays Nothing and is returned as such.
        Select Case zeile
            Case 0
                spalte = CStr(DGs5fDGsd6(work))
            Case 1
                spalte = CStr(mz(work))
            Case 2
                spalte = CStr(w965hw961t(work))
            Case 3
                spalte = CStr(or85ior8sF(work))
            Case 4
                spalte = CStr(Xdr5jXdrJv(work))
        End Select

        Return spalte
    End Function
#End Region

End Class
End Namespace
