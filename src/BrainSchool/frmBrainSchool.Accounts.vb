' Appends a new-account record for the current date entry to a comma-separated field on that
' entry, choosing the field by the entry's type, then saves the account data.
Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    Private Sub RecordNewAccount()
        ' Only the Prospect, Phone, Phone2 and Phone3 types append a record; any other type leaves
        ' the entry unchanged.
        Select Case dats.curdat.type
            Case dats.datetypes.Prospect
                ' Each record adds four values (day, month, year, curdat.us) to one flat list, so
                ' readers must split it in groups of four. The first record gets no leading comma;
                ' a whitespace-only field counts as empty, but its spaces stay in front.
                If Trim(dats.alldats(dats.curdat.num).prospectednewaccts) = vbNullString Then
                    dats.alldats(dats.curdat.num).prospectednewaccts = dats.alldats(dats.curdat.num).prospectednewaccts & Day(Now) & "," & Month(Now) & "," & Year(Now) & "," & dats.curdat.us
                Else
                    ' Later records start with a comma, e.g. "d1,m1,y1,u1" becomes
                    ' "d1,m1,y1,u1,d2,m2,y2,u2".
                    dats.alldats(dats.curdat.num).prospectednewaccts = dats.alldats(dats.curdat.num).prospectednewaccts & "," & Day(Now) & "," & Month(Now) & "," & Year(Now) & "," & dats.curdat.us
                End If
            ' Phone, Phone2 and Phone3 follow the same pattern in their own fields.
            Case dats.datetypes.Phone
                If Trim(dats.alldats(dats.curdat.num).p1newaccts) = vbNullString Then
                    dats.alldats(dats.curdat.num).p1newaccts = dats.alldats(dats.curdat.num).p1newaccts & Day(Now) & "," & Month(Now) & "," & Year(Now) & "," & dats.curdat.us
                Else
                    dats.alldats(dats.curdat.num).p1newaccts = dats.alldats(dats.curdat.num).p1newaccts & "," & Day(Now) & "," & Month(Now) & "," & Year(Now) & "," & dats.curdat.us
                End If
            Case dats.datetypes.Phone2
                If Trim(dats.alldats(dats.curdat.num).p2newaccts) = vbNullString Then
                    dats.alldats(dats.curdat.num).p2newaccts = dats.alldats(dats.curdat.num).p2newaccts & Day(Now) & "," & Month(Now) & "," & Year(Now) & "," & dats.curdat.us
                Else
                    dats.alldats(dats.curdat.num).p2newaccts = dats.alldats(dats.curdat.num).p2newaccts & "," & Day(Now) & "," & Month(Now) & "," & Year(Now) & "," & dats.curdat.us
                End If
            Case dats.datetypes.Phone3
                If Trim(dats.alldats(dats.curdat.num).p3newaccts) = vbNullString Then
                    dats.alldats(dats.curdat.num).p3newaccts = dats.alldats(dats.curdat.num).p3newaccts & Day(Now) & "," & Month(Now) & "," & Year(Now) & "," & dats.curdat.us
                Else
                    dats.alldats(dats.curdat.num).p3newaccts = dats.alldats(dats.curdat.num).p3newaccts & "," & Day(Now) & "," & Month(Now) & "," & Year(Now) & "," & dats.curdat.us
                End If
        End Select
        ' Saving runs for every type, even when nothing was appended.
        SaveAccountData()
    End Sub

End Class
End Namespace
