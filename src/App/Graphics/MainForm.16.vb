Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region "Частные методы "

    ''' <summary>
    ''' Counts how many of the twenty slots in the row chosen by ABC hold the decoded code at
    ''' position 3. The result is always between 0 and 20, and each slot adds at most 1.
    ''' </summary>
    Private Function CountSlotsAt3(ByVal ABC As Object) As Integer
        ' An Integer local starts at 0, so a row with no matching slot returns 0.
        Dim ret As Integer
        ' CInt on an Object argument: Nothing becomes 0, a numeric string is parsed, and a
        ' fractional value is rounded to the nearest even integer (2.5 gives 2, 3.5 gives 4). Text
        ' that is not a number throws InvalidCastException before any slot is read.
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise01Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise02Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise03Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise04Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise05Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise06Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise07Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise08Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise09Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise10Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise11Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise12Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise13Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise14Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise15Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise16Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise17Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise18Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise19Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise20Score3(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        ' Each check is a separate If, not an ElseIf, so every slot is tested even after a match.
        ' For example, matches in slots 2, 7 and 20 give 3.
        Return ret
    End Function
    ''' <summary>
    ''' Does the same count as CountSlotsAt3, but at position 4. The three methods differ only in
    ''' that position, so a change to the slot list or to the code compared must be made in all
    ''' three to keep their results comparable.
    ''' </summary>
    Private Function CountSlotsAt4(ByVal ABC As Object) As Integer
        Dim ret As Integer
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise01Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise02Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise03Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise04Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise05Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise06Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise07Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise08Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise09Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise10Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise11Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise12Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise13Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise14Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise15Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise16Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise17Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise18Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise19Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise20Score3(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Does the same count at position 5. Keep it in step with CountSlotsAt3 and CountSlotsAt4.
    ''' </summary>
    Private Function CountSlotsAt5(ByVal ABC As Object) As Integer
        Dim ret As Integer
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise01Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise02Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise03Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise04Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise05Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise06Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise07Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise08Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise09Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise10Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise11Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise12Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise13Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise14Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise15Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise16Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise17Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise18Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise19Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Exercise20Score3(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        ' The checks run from Slot01 to Slot20, but their order does not change the count.
        Return ret
    End Function

#End Region

End Class
End Namespace
