' Turns Base64 text into a string by reading the decoded bytes as UTF-16 little-endian through
' Encoding.Unicode. The other Decode and GetString functions, in this class, a module and three
' other namespaces, all forward to DecodeBase64.
Namespace StringDecoder
	Friend Class TextCodec
		Private Shared flagA As Boolean
		Private Shared flagB As Boolean = False
		Private Shared flagC As Boolean = False
		Private Shared flagD As Boolean = False

		Friend Shared Sub NoOp(ByVal value As Boolean)

		End Sub

		Friend Shared Function InvertText(ByVal text As String) As String
			Dim result As String = ""
			For index As Integer = 0 To text.Length - 1
				' Only the low byte of each character is kept and subtracted from 255, so 'A' (65)
				' becomes character 190.
				result += Convert.ToChar(255 - (AscW(text(index)) And &HFF))
			Next
			Return result
		End Function


		Friend Shared Function DecodeBase64(ByVal text As String) As String
			' FromBase64String throws FormatException on input that is not valid Base64.
			Dim decbuff As Byte() = System.Convert.FromBase64String(text)
			Dim decoded As String = System.Text.Encoding.Unicode.GetString(decbuff, 0, decbuff.Length)
			Return decoded
		End Function


		Friend Shared Function ReturnZero() As Integer

			Return 0
		End Function


		Friend Shared Function ReturnNothing() As Object

			Return Nothing
		End Function


		Friend Shared Sub ResetState()

		End Sub

	' The program's callers reach this decoder under other names; each one hands on to DecodeBase64.
	Friend Shared Function Decode(ByVal text As String) As String
		Return DecodeBase64(text)
	End Function

	Friend Shared Function GetString(ByVal text As String) As String
		Return DecodeBase64(text)
	End Function

End Class

	''' <summary>
	''' Module functions let callers decode by name without qualifying TextCodec; both forward to
	''' TextCodec.DecodeBase64.
	''' </summary>
	Friend Module DecoderNames
		Friend Function Decode(ByVal text As String) As String
			Return TextCodec.DecodeBase64(text)
		End Function

		Friend Function DecodeBase64(ByVal text As String) As String
			Return TextCodec.DecodeBase64(text)
		End Function
	End Module
End Namespace

Namespace TextCoding
	Friend Class TextDecoder
		Friend Shared Function Decode(ByVal text As String) As String
			Return StringDecoder.TextCodec.DecodeBase64(text)
		End Function
	End Class
End Namespace

Namespace StringCoding
	Friend Class TextDecoder
		Friend Shared Function Decode(ByVal text As String) As String
			Return StringDecoder.TextCodec.DecodeBase64(text)
		End Function
	End Class
End Namespace

Namespace StringTable
	Friend Class Strings
		Friend Shared Function Decode(ByVal text As String) As String
			Return StringDecoder.TextCodec.DecodeBase64(text)
		End Function
	End Class
End Namespace

