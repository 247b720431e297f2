Namespace App.TextCodec

    Friend Class TextCodecHelper

#Region "SeguridadPowerPack"
        ''' <summary>
        ''' Declare passes these strings as ANSI by default.
        ''' </summary>
        Friend Declare Function TryConnect Lib "PowerPack6.dll" Alias "Ktay00" (ByVal key As String, ByVal mode As Integer) As Boolean
        Friend Declare Function TryDisconnect Lib "AE8001.dll" Alias "Ho000" (ByVal key As String, ByVal mode As Integer) As Boolean
        Friend Declare Sub Release Lib "TW8023.dll" Alias "HJJ" (ByVal key As String)
#End Region

#Region ".NET Setup File"
        Private Shared isSetupDone As Boolean = False
        Private Shared isSetupChecked As Boolean = False
        Private Shared isSetupValid As Boolean = False
#End Region

        Private Shared isEnabled As Boolean

#Region "Helper functions"
        Friend Shared Sub SetEnabled(ByVal enabled As Boolean)
        End Sub

        ''' <summary>
        ''' Codificador de strings
        ''' </summary>
        ''' <param name="text"></param>
        Friend Shared Function InvertCharCodes(ByVal text As String) As String
            'Descodificador de codigos encriptados
            Dim comando_recodificado As String = ""
            Dim i As Integer
            ' An empty string returns ""; Nothing throws.
            For i = 0 To text.Length - 1
                ' Only the low byte of each code counts, so results stay in 0–255; 'A' (65)
                ' becomes ChrW(190), and applying this twice restores such text.
                comando_recodificado &= ChrW(255 - (AscW(text.Chars(i)) And &HFF))
            Next

            Return comando_recodificado
        End Function

        ''' <summary>
        ''' decodificador de strings
        ''' </summary>
        ''' <param name="text"></param>
        Friend Shared Function DecodeBase64Unicode(ByVal text As String) As String
            ' Throws FormatException on malformed Base64; the bytes are then read as UTF-16
            ' little-endian, two per character.
            Dim t() As Byte = System.Convert.FromBase64String(text)
            Dim s As String = System.Text.Encoding.Unicode.GetString _
            (t, 0, t.Length)
            Return s
        End Function
#End Region

        Friend Shared Function GetErrorCode() As Integer
            Return 0
        End Function

        Friend Shared Function GetNullObject() As Object
            Return Nothing
        End Function

        Friend Shared Sub Reset()
        End Sub

    End Class

End Namespace
