Namespace GameState
    ''' <summary>
    ''' The game being started is the one RoundState names; Current is the exam's game while an exam
    ''' runs.
    ''' </summary>
    Module Games
        Public Property Selected() As String
            Get
                Return Imaging.AppState.RoundState.GameName
            End Get
            Set(ByVal value As String)
                Imaging.AppState.RoundState.GameName = value
            End Set
        End Property

        Public Current As String
    End Module

    Module Player
        Public Property Activity() As String
            Get
                Return Imaging.AppState.RoundState.CurrentActivity
            End Get
            Set(ByVal value As String)
                Imaging.AppState.RoundState.CurrentActivity = value
            End Set
        End Property
    End Module

    ''' <summary>
    ''' The exam: its kind (1 to 4, the year), level, score and time left; Running is RoundState's test
    ''' mode.
    ''' </summary>
    Module Exam
        Public Finished As Boolean
        Public Level As Integer
        Public Score As Integer
        Public Kind As Integer
        Public ExamTimeLeft As Integer

        Public Property Running() As Boolean
            Get
                Return Imaging.AppState.RoundState.IsTestMode
            End Get
            Set(ByVal value As Boolean)
                Imaging.AppState.RoundState.IsTestMode = value
            End Set
        End Property
    End Module

    Structure FormState
        Public MenuShown As Boolean
        Public HelpShown As Boolean
        Public OptionsShown As Boolean
    End Structure
End Namespace

Namespace LYMDvtoCLYMDvtYahaX
    Module DSwuDqoBDSwuDqTNX9i
        ''' <summary>
        ''' The registration flag that the game gate tests.
        ''' </summary>
        Public tk As Boolean
    End Module
End Namespace

''' <summary>
''' The same state as the Sudoku keypad reads it.
''' </summary>
Namespace SharedCode
    Module Globals
        Public Class Settings
            Public Shared ReadOnly Property Sound() As String
                Get
                    Return Imaging.AppState.ProgramOptions.SoundsEnabled
                End Get
            End Property
        End Class

        Public ReadOnly Property SoundPlayer() As hssNET.Speaker
            Get
                Return Imaging.AppState.LeftSpeaker
            End Get
        End Property

        Public ReadOnly Property ClickSound() As hssNET.Sound
            Get
                Return Imaging.AppState.ClickSound
            End Get
        End Property
    End Module
End Namespace

Namespace AppGlobals
    Module Session
        Public Class Current
            Public Shared Property Context() As String
                Get
                    Return Imaging.AppState.MessageState.Status
                End Get
                Set(ByVal value As String)
                    Imaging.AppState.MessageState.Status = value
                End Set
            End Property
        End Class
    End Module
End Namespace
