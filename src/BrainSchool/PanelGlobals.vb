Namespace BrainSchool
''' <summary>
''' The program's state, sounds and settings as BlocksPanel reads them.
''' </summary>
Module GlobalData
    Public Class Display
        Public Shared ReadOnly Property IsVga() As Boolean
            Get
                Return Imaging.AppState.ScreenLayout.LargeScreen
            End Get
        End Property

        Public Shared ReadOnly Property IsQvga() As Boolean
            Get
                Return Imaging.AppState.ScreenLayout.SmallScreen
            End Get
        End Property
    End Class

    Public Class Settings
        Public Shared ReadOnly Property SoundOn() As String
            Get
                Return Imaging.AppState.ProgramOptions.SoundsEnabled
            End Get
        End Property
    End Class

    Public Class Game
        Public Shared ReadOnly Property Level() As Integer
            Get
                Return Imaging.AppState.RoundState.Level
            End Get
        End Property
    End Class

    Public ReadOnly Property Sounds() As hssNET.Speaker
        Get
            Return Imaging.AppState.LeftSpeaker
        End Get
    End Property

    Public ReadOnly Property KeySound() As hssNET.Sound
        Get
            Return Imaging.AppState.ClickSound
        End Get
    End Property

    Public ReadOnly Property CorrectSound() As hssNET.Sound
        Get
            Return Imaging.AppState.SuccessSound
        End Get
    End Property

    Public ReadOnly Property WrongSound() As hssNET.Sound
        Get
            Return Imaging.AppState.ErrorSound
        End Get
    End Property

    Public ReadOnly Property TransparentImageAttributes() As System.Drawing.Imaging.ImageAttributes
        Get
            Return Imaging.AppState.DimAttributes
        End Get
    End Property

    ''' <summary>
    ''' A blank, fully transparent image, drawn first to clear a new block image.
    ''' </summary>
    Public ReadOnly EmptyImage As Image = New Bitmap(512, 512)
End Module

''' <summary>
''' The same state as MathShapesPanel reads it: Team1 is the screen layout, Game the sound switch.
''' </summary>
Module Session
    Public Class Team1
        Public Shared ReadOnly Property basic() As Boolean
            Get
                Return Imaging.AppState.ScreenLayout.LargeScreen
            End Get
        End Property

        Public Shared ReadOnly Property advanced() As Boolean
            Get
                Return Imaging.AppState.ScreenLayout.SmallScreen
            End Get
        End Property
    End Class

    Public Class Game
        Public Shared ReadOnly Property Sound() As String
            Get
                Return Imaging.AppState.ProgramOptions.SoundsEnabled
            End Get
        End Property
    End Class
End Module

Partial Public Class MathShapesPanel
    Private ReadOnly m_sound As hssNET.Speaker = Imaging.AppState.LeftSpeaker
    Private ReadOnly m_sndSuccess As hssNET.Sound = Imaging.AppState.SuccessSound
    Private ReadOnly m_sndFail As hssNET.Sound = Imaging.AppState.ErrorSound
    Private ReadOnly m_imgAttributes As System.Drawing.Imaging.ImageAttributes = Imaging.AppState.DimAttributes
End Class

''' <summary>
''' The same state as PaperPuzzlePanel reads it.
''' </summary>
Module Globals
    Public Class Config
        Public Shared ReadOnly Property sSound() As String
            Get
                Return Imaging.AppState.ProgramOptions.SoundsEnabled
            End Get
        End Property
    End Class

    Public Class ScreenMode
        Public Shared ReadOnly Property bLarge() As Boolean
            Get
                Return Imaging.AppState.ScreenLayout.LargeScreen
            End Get
        End Property

        Public Shared ReadOnly Property bSmall() As Boolean
            Get
                Return Imaging.AppState.ScreenLayout.SmallScreen
            End Get
        End Property
    End Class

    Public ReadOnly Property Sound() As hssNET.Speaker
        Get
            Return Imaging.AppState.LeftSpeaker
        End Get
    End Property

    Public ReadOnly Property sndRight() As hssNET.Sound
        Get
            Return Imaging.AppState.SuccessSound
        End Get
    End Property

    Public ReadOnly Property sndWrong() As hssNET.Sound
        Get
            Return Imaging.AppState.ErrorSound
        End Get
    End Property

    Public ReadOnly Property iaTransparent() As System.Drawing.Imaging.ImageAttributes
        Get
            Return Imaging.AppState.DimAttributes
        End Get
    End Property
End Module

''' <summary>
''' The setting's values: YES is the sound switch's "on".
''' </summary>
Module APPDATA
    Public ReadOnly YES As String = StringDecoder.TextCodec.Decode("MQA=")
End Module

''' <summary>
''' The keypad art sized for the layout.
''' </summary>
Module ImageHelper
    ''' <summary>
    ''' The image scaled to the digit keypad: 240 by 74 in the small layout (1), 480 by 148 in the
    ''' large (2); any other area leaves it as it is.
    ''' </summary>
    Public Function GetResizedImage(ByVal source As Image, ByVal area As Integer) As Image
        If area < 1 Or area > 2 Then Return source
        Return New Bitmap(source, 240 * area, 74 * area)
    End Function
End Module
End Namespace

''' <summary>
''' The same state as WordMemoryPanel reads it, with the time left and the end of a round that it
''' writes for its host form.
''' </summary>
Namespace GameCommon
    Module GameCommonState
        Public Class gameSettings
            Public Shared ReadOnly Property SoundSwitch() As String
                Get
                    Return Imaging.AppState.ProgramOptions.SoundsEnabled
                End Get
            End Property
        End Class

        Public ReadOnly Property sndcnt() As hssNET.Speaker
            Get
                Return Imaging.AppState.LeftSpeaker
            End Get
        End Property

        Public ReadOnly Property clickok() As hssNET.Sound
            Get
                Return Imaging.AppState.SuccessSound
            End Get
        End Property

        Public ReadOnly Property clickerror() As hssNET.Sound
            Get
                Return Imaging.AppState.ErrorSound
            End Get
        End Property

        Public timeLeft As Integer
        Public gameover As Boolean
    End Module
End Namespace
