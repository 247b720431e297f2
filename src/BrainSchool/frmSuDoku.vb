' Declares the fields and designer setup of a Sudoku game form. The fields cover byte and integer
' arrays for the board, a set of pens, brushes, fonts and images made when the form object is
' created, and three WinForms timers. Callers either construct the form directly or go through
' DefInstance, which keeps one shared form and builds a new one once the old one is disposed. The
' constructor runs InitializeComponent, which creates the menu, picture boxes and timers, sizes
' the client area to 672 by 344 and removes the control box and the minimize and maximize buttons.
' A Windows CE kernel call is also declared for use through platform invoke.
Namespace BrainSchool
Partial Public Class frmSuDoku
    Inherits System.Windows.Forms.Form

    Private blnFormLoaded As Boolean
    Private intSelectedCol As Integer
    Private intSelectedRow As Integer
    Private colGames As Microsoft.VisualBasic.Collection
    Private strAppPath As String
    Private blnPaused As Boolean
    Private Const MAX_UNDO As Integer = 50
    ''' <summary>
    ''' Brushes and pens created with New in their declarations belong to each form instance, so
    ''' every DefInstance rebuild allocates a fresh set.
    ''' </summary>
    Private brushWhite As New System.Drawing.SolidBrush(System.Drawing.Color.White)
    Private intCellSize As Integer
    Private penWhite As New System.Drawing.Pen(System.Drawing.Color.White)
    Private blnKeypadVisible As Boolean
    Private colTransparent As System.Drawing.Color
    Private intKeypadX As Integer
    Private imgAttributes As System.Drawing.Imaging.ImageAttributes
    Private intKeypadY As Integer
    Private imgKeypad As System.Drawing.Image
    Private intKeypadValue As Integer
    Private brushBackground As New System.Drawing.SolidBrush(System.Drawing.Color.White)
    Private brushCell As New System.Drawing.SolidBrush(System.Drawing.Color.White)
    Private blnMouseDown As Boolean
    Private blnGameStarted As Boolean
    Private intMouseX As Integer
    Private blnGameOver As Boolean
    Private blnShowErrors As Boolean
    ''' <summary>
    ''' FromArgb with three arguments gives a fully opaque color (alpha 255), as with the other
    ''' three-argument colors here.
    ''' </summary>
    Private brushGivenCell As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(170, 170, 170))
    ''' <summary>
    ''' 9.0! is a Single literal, the type the Font constructor takes for its point size.
    ''' </summary>
    Private fontSmallBold As New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Bold)
    Private brushBlack As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Private intMouseY As Integer
    ''' <summary>
    ''' Evaluated once per form instance and returns the assembly that holds this form's code.
    ''' </summary>
    Private asmExecuting As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    Private strmResource As System.IO.Stream
    Private szText As System.Drawing.SizeF
    Private brushText As New System.Drawing.SolidBrush(System.Drawing.Color.White)
    Private penHighlight As New System.Drawing.Pen(System.Drawing.Color.White)
    Private brushGray As New System.Drawing.SolidBrush(System.Drawing.Color.Gray)
    Private imgBackground As System.Drawing.Image
    Private imgGrid As System.Drawing.Image
    Private imgBuffer As System.Drawing.Image
    Private brushRed As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(215, 0, 0))
    Private brushGreen As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(0, 215, 0))
    ''' <summary>
    ''' This is a separate brush object from brushGreen even though the color matches, so changing
    ''' one brush's Color leaves the other unchanged.
    ''' </summary>
    Private brushCorrect As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(0, 215, 0))
    Private brushNumber As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Private brushPencil As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Private brushDarkGray As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(100, 100, 100))
    Private penThinLine As New System.Drawing.Pen(System.Drawing.Color.FromArgb(100, 100, 100))
    Private penCellBorder As New System.Drawing.Pen(System.Drawing.Color.FromArgb(100, 100, 100))
    Private penThickLine As New System.Drawing.Pen(System.Drawing.Color.Black)
    Private intGridLeft As Integer
    Private intGridTop As Integer
    Private intGridWidth As Integer
    Private intGridHeight As Integer
    Private grBuffer As System.Drawing.Graphics
    Private imgPaused As System.Drawing.Image
    Private imgDigits As System.Drawing.Image
    Private intDigitWidth As Integer
    Private intDigitHeight As Integer
    Private intDigitStyle As Integer
    ''' <summary>
    ''' VB bounds are upper indices, not lengths: (9, 6) gives 10 by 7 = 70 image slots, each
    ''' Nothing until assigned.
    ''' </summary>
    Private imgNumbers(9, 6) As System.Drawing.Image
    Private imgPencilNumbers(9, 6) As System.Drawing.Image
    Private imgCursor As System.Drawing.Image
    Private imgCompleted As System.Drawing.Image
    Private intCursorRow As Integer
    Private intCursorCol As Integer
    Private intInputMode As Integer = 1
    ''' <summary>
    ''' (9, 9) gives indices 0 to 9 in each dimension, so the array is 10 by 10 and holds a 9 by 9
    ''' board whether it is addressed from 0 or from 1. Every element starts at zero.
    ''' </summary>
    Private bytGrid(9, 9) As Byte
    ''' <summary>
    ''' Three dimensions of 10 each give 1,000 bytes, all zero when the form is created.
    ''' </summary>
    Private bytPencilMarks(9, 9, 9) As Byte
    Private bytSolution(9, 9) As Byte
    Private intCellState(9, 9) As Integer
    Private bytGiven(9, 9) As Byte
    Private intFilledCells As Integer
    Private intDifficulty As Integer
    Private intSeconds As Integer
    Private intMinutes As Integer
    Private intHours As Integer
    Private intMistakes As Integer
    Private intHintsUsed As Integer
    Private strTime As String
    Private fontTitle As New System.Drawing.Font("", 14.0!, System.Drawing.FontStyle.Bold)
    Private blnTimerRunning As Boolean
    Private dblStartTime As Double
    Private intRandomCount As Integer
    Private intRandomRow As Integer
    Private intRandomCol As Integer
    Private intRandomValue As Integer
    Private intUndoCount As Integer
    Private intUndoIndex As Integer
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim sizes it, and indexing it
    ''' before then throws NullReferenceException.
    ''' </summary>
    Private undoList() As Und
    Private blnUndoAvailable As Boolean
    Private intNumberSize As Integer = 8
    Private intCompletedStep As Integer
    Private intFlashCount As Integer
    Private intLastKey As Integer
    Private intTickCount As Integer
    Private dblElapsed As Double
    Private intOptionHighlight As Integer = 1
    Private intOptionErrors As Integer = 1
    Private intOptionTimer As Integer = 1
    Private intOptionSound As Integer = 1
    Private intOptionPencil As Integer = 1
    Private blnSaving As Boolean
    Private objLock As Object
    Private strFileName As String
    Private strLines() As String
    Private fontText As New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Regular)
    Private penError As New System.Drawing.Pen(System.Drawing.Color.FromArgb(225, 0, 0))
    Private penSelected As New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, 0, 255))
    Private penBlack As New System.Drawing.Pen(System.Drawing.Color.FromArgb(0, 0, 0))
    Private penRowHighlight As New System.Drawing.Pen(System.Drawing.Color.FromArgb(225, 0, 0))
    Private penColHighlight As New System.Drawing.Pen(System.Drawing.Color.FromArgb(225, 0, 0))
    Private penBoxHighlight As New System.Drawing.Pen(System.Drawing.Color.FromArgb(225, 0, 0))
    Private penSameNumber As New System.Drawing.Pen(System.Drawing.Color.FromArgb(225, 0, 0))
    Private intPenWidth As Integer = 1
    Private penBlue As New System.Drawing.Pen(System.Drawing.Color.Blue)
    Private penLightSteelBlue As New System.Drawing.Pen(System.Drawing.Color.LightSteelBlue)
    Private colBackground As System.Drawing.Color
    Private colGridLines As System.Drawing.Color
    Private colGiven As System.Drawing.Color
    Private colEntered As System.Drawing.Color
    Private colPencil As System.Drawing.Color
    Private colError As System.Drawing.Color
    Private colHighlight As System.Drawing.Color
    Private colSelected As System.Drawing.Color
    Private colKeypad As System.Drawing.Color
    Private colKeypadText As System.Drawing.Color
    Private intThemeIndex As Integer
    Private intScreenWidth As Integer
    Private intScreenHeight As Integer
    Private imgKeypadNormal As System.Drawing.Image
    Private imgKeypadPressed As System.Drawing.Image
    Private imgKeypadBuffer As System.Drawing.Image
    Private grKeypad As System.Drawing.Graphics
    Private grGrid As System.Drawing.Graphics
    Private imgGridBuffer As System.Drawing.Image
    Private intKeySize As Integer = 7
    Private brushYellow As New System.Drawing.SolidBrush(System.Drawing.Color.Yellow)
    Private brushKeyHighlight As New System.Drawing.SolidBrush(System.Drawing.Color.Yellow)
    Private brushKeyText As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Private brushLightGray As New System.Drawing.SolidBrush(System.Drawing.Color.LightGray)
    Private brushKeyDisabled As New System.Drawing.SolidBrush(System.Drawing.Color.Gray)
    Private intKeyMargin As Integer = 4
    Private penGray As New System.Drawing.Pen(System.Drawing.Color.Gray)
    Private intKeyRow As Integer
    Private intKeyCol As Integer
    Private strRows() As String
    Private strCols() As String
    Private strBoxes() As String
    Private strPuzzle As String
    Private intPuzzleNumber As Integer
    Private strLevelCode As String = ""
    Private strSolution As String
    Private strSavedGame As String
    Private strSavedPencil As String
    Private intScore As Integer
    Private blnSolved As Boolean
    Private blnValid As Boolean
    Private Const MAX_PUZZLES As Integer = 50
    Private intPuzzleCount As Integer
    Private intSolveRow As Integer
    Private intSolveCol As Integer
    Private intSolveValue As Integer
    Private intSolveDepth As Integer
    Private intSolveSteps As Integer
    Private intCandidateCount As Integer
    Private intBestCell As Integer
    Private intSymmetry As Integer = 2
    ''' <summary>
    ''' A rank is given but no bounds, so this array and the other unbounded arrays below stay
    ''' Nothing until ReDim gives them a size.
    ''' </summary>
    Private strCandidates(,) As String
    Private strCellCandidates(,) As String
    Private intGeneratorIndex As Integer = 0
    Private intRemovedCells As Integer
    Private intCellOrder(,) As Integer
    Private intClueCount As Integer
    Private intCellCount As Integer = 81
    Private strRowDigits() As String
    Private strColDigits() As String
    Private strBoxDigits() As String
    Private intShuffle() As Integer
    Private intShuffleIndex As Integer
    ''' <summary>
    ''' Three-dimensional string array with no bounds yet; ReDim must set all three dimensions
    ''' before any element is used.
    ''' </summary>
    Private strSolverStack(,,) As String
    Private strRowStack(,) As String
    Private strColStack(,) As String
    Private strBoxStack(,) As String
    ''' <summary>
    ''' Holds the nine digit characters in order, so a character's index plus one equals its digit
    ''' value; for example, "7" is at index 6.
    ''' </summary>
    Private Const DIGITS As String = "123456789"
    Private strMode As String = ""
    Private strTemp As String
    Private strDigit As String
    Private strRowString As String
    Private strColString As String
    Private strBoxString As String
    Private intGridSize As Integer = 9
    Private blnGenerating As Boolean
    Private flgProgram As ProgramFlags
    Private orientation As Orient = Nothing

    ''' <summary>
    ''' Platform invoke into coredll.dll, the Windows CE core library. The empty body never runs,
    ''' because calls go to the native KernelIoControl export. buf is the output buffer of
    ''' nOutBufSize bytes, lpBytesReturned receives the number of bytes written, and the Integer
    ''' result is a Win32 BOOL where nonzero means success.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="KernelIoControl")> _
    Public Shared Function KernelIoControl(ByVal dwIoControlCode As Integer, ByVal lpInBuf As IntPtr, ByVal nInBufSize As Integer, ByVal buf() As Byte, ByVal nOutBufSize As Integer, ByRef lpBytesReturned As Integer) As Integer
    End Function

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Backs DefInstance; because it is Shared, one form object is cached for the whole application
    ''' domain.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmSuDoku
    ''' <summary>
    ''' True only while DefInstance is running the constructor; a direct New leaves it False.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Public Shared Property DefInstance() As frmSuDoku
        Get
            ' Rebuilds the form when none exists yet or the cached one has been closed and
            ' disposed, so a disposed form is not handed back.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmSuDoku()
                m_InitializingDefInstance = False
            End If
            ' Assigning to the property name sets the value that the Get returns.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmSuDoku)
            ' Replaces the cached form without disposing the previous one; setting Nothing makes
            ' the next Get build a new form.
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Sub New()
        ' The base Form is constructed first. VB then runs the field initializers above, before
        ' InitializeComponent creates the controls.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Windows Form overrides dispose to clean up the component list
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing the base Form also disposes the controls added in InitializeComponent.
        ' Afterwards IsDisposed is True, so the next DefInstance read creates a new form.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu

    ''' <summary>
    ''' Placed at (2, 2), 238 by 236, so it covers the area up to (240, 238). It was added to
    ''' Controls last, so it sits beneath the other two picture boxes in z-order.
    ''' </summary>
    Friend WithEvents picSuDokuGrid As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' InitializeComponent sets its Interval to 1000 ms, one Tick per second, but leaves Enabled at
    ''' its default False, so it ticks only after it is started.
    ''' </summary>
    Friend WithEvents timRandom As System.Windows.Forms.Timer
    ''' <summary>
    ''' Starts hidden at (3, 3), 80 by 80, so it spans (3, 3) to (83, 83), entirely inside the grid
    ''' box. When shown, it draws above the grid.
    ''' </summary>
    Friend WithEvents picNewKeypad As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Second item of MainMenu1, added after mnuVarious, with empty Text set in
    ''' InitializeComponent.
    ''' </summary>
    Friend WithEvents mnuUndo As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' No Interval is set for it in InitializeComponent, and it is not enabled there.
    ''' </summary>
    Friend WithEvents timTime As System.Windows.Forms.Timer
    ''' <summary>
    ''' First item added to MainMenu1, so it comes before mnuUndo in the menu.
    ''' </summary>
    Friend WithEvents mnuVarious As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Hidden at (326, 172), to the right of the grid. StretchImage scales any assigned image to
    ''' its 20 by 22 box.
    ''' </summary>
    Friend WithEvents picPaused As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Set to a 250 ms Interval, which gives four Ticks a second once the timer is enabled.
    ''' </summary>
    Friend WithEvents timCompletedGame As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuVarious = New System.Windows.Forms.MenuItem
        Me.mnuUndo = New System.Windows.Forms.MenuItem
        Me.picSuDokuGrid = New System.Windows.Forms.PictureBox
        Me.timRandom = New System.Windows.Forms.Timer
        Me.picNewKeypad = New System.Windows.Forms.PictureBox
        Me.timTime = New System.Windows.Forms.Timer
        Me.picPaused = New System.Windows.Forms.PictureBox
        Me.timCompletedGame = New System.Windows.Forms.Timer
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mnuVarious)
        Me.MainMenu1.MenuItems.Add(Me.mnuUndo)
        '
        'mnuVarious
        '
        Me.mnuVarious.Text = ""
        '
        'mnuUndo
        '
        Me.mnuUndo.Text = ""
        '
        'picSuDokuGrid
        '
        Me.picSuDokuGrid.Location = New System.Drawing.Point(2, 2)
        Me.picSuDokuGrid.Size = New System.Drawing.Size(238, 236)
        '
        'timRandom
        '
        Me.timRandom.Interval = 1000
        '
        'picNewKeypad
        '
        Me.picNewKeypad.Location = New System.Drawing.Point(3, 3)
        Me.picNewKeypad.Size = New System.Drawing.Size(80, 80)
        Me.picNewKeypad.Visible = False
        '
        'picPaused
        '
        Me.picPaused.Location = New System.Drawing.Point(326, 172)
        Me.picPaused.Size = New System.Drawing.Size(20, 22)
        Me.picPaused.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPaused.Visible = False
        '
        'timCompletedGame
        '
        Me.timCompletedGame.Interval = 250
        '
        'frmSuDoku
        '
        Me.ClientSize = New System.Drawing.Size(672, 344)
        Me.ControlBox = False
        Me.Controls.Add(Me.picPaused)
        Me.Controls.Add(Me.picNewKeypad)
        Me.Controls.Add(Me.picSuDokuGrid)
        Me.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = ""
    End Sub
#End Region

End Class
End Namespace
