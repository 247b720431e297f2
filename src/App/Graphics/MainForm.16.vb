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
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot01(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot02(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot03(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot04(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot05(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot06(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot07(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot08(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot09(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot10(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot11(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot12(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot13(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot14(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot15(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot16(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot17(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot18(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot19(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot20(3) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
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
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot01(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot02(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot03(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot04(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot05(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot06(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot07(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot08(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot09(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot10(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot11(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot12(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot13(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot14(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot15(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot16(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot17(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot18(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot19(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot20(4) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Does the same count at position 5. Keep it in step with CountSlotsAt3 and CountSlotsAt4.
    ''' </summary>
    Private Function CountSlotsAt5(ByVal ABC As Object) As Integer
        Dim ret As Integer
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot01(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot02(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot03(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot04(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot05(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot06(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot07(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot08(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot09(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot10(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot11(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot12(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot13(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot14(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot15(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot16(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot17(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot18(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot19(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        If Global.Imaging.AppState.LanguageTables(CInt(ABC)).Slot20(5) = Global.StringDecoder.TextCodec.Decode("NAA=") Then
            ret += 1
        End If
        ' The checks run from Slot01 to Slot20, but their order does not change the count.
        Return ret
    End Function

#End Region

End Class
End Namespace
