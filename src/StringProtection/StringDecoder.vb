' Shared helpers turn stored strings back into text. DecodeBase64 reads Base64 bytes as UTF-16
' little-endian characters, and InvertChars maps each character's low byte b to 255 − b.
Namespace StringProtection
Friend Class StringDecoder

#Region "Data"
    Private Shared s_bState As Boolean
    Private Shared s_bChecked As Boolean = False
    Private Shared s_bLoaded As Boolean = False
    Private Shared s_bAllowed As Boolean = False
#End Region

#Region "Methods"
    Friend Shared Sub SetAllowed(ByVal allow As Boolean)
    End Sub

    Friend Shared Function InvertChars(ByVal input As String) As String
        Dim output As String = ""
        Dim i As Integer
        For i = 0 To input.Length - 1
            ' Only the low byte counts: a character with code &H141 has low byte 65 and becomes
            ' code 190; the high byte is dropped.
            output &= ChrW(255 - (AscW(input.Chars(i)) And &HFF))
        Next i
        Return output
    End Function

#Region "Base64 Functions"
    Friend Shared Function DecodeBase64(ByVal sData As String) As String
        ' FromBase64String throws FormatException for input that is not valid Base64.
        Dim asscData() As Byte = System.Convert.FromBase64String(sData)
        Return System.Text.Encoding.Unicode.GetString(asscData, 0, asscData.Length)
    End Function
#End Region

#Region "Misc"
    Friend Shared Function GetCheckValue() As Int32
        Return 0
    End Function

    Friend Shared Function GetCheckObject() As Object
        Return Nothing
    End Function

    Friend Shared Sub RunCheck()
    End Sub
#End Region

#End Region

End Class
End Namespace
