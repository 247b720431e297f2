' Stand-in for the hssNET sound library, which can't be had here. It lets the program's code run:
' a Sound reads its file where the file exists; a Speaker records what it is asked to open, play,
' stop and set, and makes no sound. Backlight, GameMode, PlayerData, TargetArea and Box stand in
' for the library's types that frmBrainSchool declares fields of and never uses.
Namespace hssNET

    Public Class Sound
        Public FileName As String
        Public Data As Byte()

        Public Sub load(ByVal path As String, ByVal flags As UInteger)
            FileName = path
            If System.IO.File.Exists(path) Then Data = System.IO.File.ReadAllBytes(path)
        End Sub
    End Class

    Public Class Speaker
        Public IsOpen As Boolean
        Public Volume As UInteger
        Public Played As New System.Collections.Generic.List(Of Sound)
        Public StopCount As Integer

        Public Sub open(ByVal frequency As UInteger, ByVal bits As UInteger, ByVal stereo As Boolean, ByVal device As UInteger, ByVal buffers As UInteger)
            IsOpen = True
        End Sub

        Public Sub playSound(ByVal sound As Sound)
            Played.Add(sound)
        End Sub

        Public Sub stopSounds()
            StopCount += 1
        End Sub

        Public Sub volumeSounds(ByVal level As UInteger)
            Volume = level
        End Sub
    End Class

    Public Class Channel
    End Class

End Namespace

Namespace hssNET.HSSX
    Public Class Backlight
    End Class
    Public Structure GameMode
    End Structure
    Public Structure PlayerData
    End Structure
    Public Structure TargetArea
    End Structure
    Public Structure Box
    End Structure
End Namespace
