' Declares the main window of a Windows Forms game, with its menu items, timers, picture boxes and
' panels, plus the constants, counters and GDI+ drawing objects that the game logic works with.
' Main starts the message loop on a fresh form, and DefInstance also offers a lazily created
' shared instance. The shared fields mInstance and mIsLoading are touched only by that property.
' Brushes, pens, the font and the assembly reference are built by field initializers, so they
' already exist by the time InitializeComponent runs. A native declaration gives access to the
' Windows CE kernel I/O control call.
#Region "Namespaces"

Imports hssNET.HSSX

#End Region

Namespace BrainSchool

    Partial Public Class frmBrainSchool
        Inherits System.Windows.Forms.Form

#Region "Controls"
        ''' <summary>
        ''' Every control is declared WithEvents, so methods with Handles clauses attach to its
        ''' events automatically. Assigning a different object to one of these fields moves those
        ''' handlers to the new object.
        ''' </summary>
        Friend WithEvents mnuEditPlayerName As System.Windows.Forms.MenuItem
        Friend WithEvents txtRegistrationCode As System.Windows.Forms.TextBox
        Friend WithEvents lblSerial As System.Windows.Forms.Label
        Friend WithEvents picRegScreen As System.Windows.Forms.PictureBox
        Friend WithEvents lblPurchaseWebsite As System.Windows.Forms.Label
        Friend WithEvents picGameDisplay As System.Windows.Forms.PictureBox
        ''' <summary>
        ''' Timers are only declared here. They fire on the UI thread, so their Tick handlers can
        ''' update controls and the display bitmaps directly.
        ''' </summary>
        Friend WithEvents timStartGame As System.Windows.Forms.Timer
        Friend WithEvents timDisplayLevelInfo As System.Windows.Forms.Timer
        Friend WithEvents timDelayB4WeDisplayTargetInfo As System.Windows.Forms.Timer
        Friend WithEvents timDisplayLevelAndTargetInfoForAMomentLonger As System.Windows.Forms.Timer
        Friend WithEvents mnuMain As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem58 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem59 As System.Windows.Forms.MenuItem
        Friend WithEvents timDisplayTimeOut As System.Windows.Forms.Timer
        Friend WithEvents timDisplayTimeOutForAMomentLonger As System.Windows.Forms.Timer
        Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCredits As System.Windows.Forms.MenuItem
        Friend WithEvents mnuOtherTitles As System.Windows.Forms.MenuItem
        Friend WithEvents mnuHowToPlay As System.Windows.Forms.MenuItem
        Friend WithEvents mnuProgressYear2 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuTestPupil As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
        Friend WithEvents timHideExpertMessage As System.Windows.Forms.Timer
        Friend WithEvents mnuMyExamResults As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPlayer10 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuMyScore As System.Windows.Forms.MenuItem
        Friend WithEvents mnuProgressYear3 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuFeedback As System.Windows.Forms.MenuItem
        Friend WithEvents timStartPiano As System.Windows.Forms.Timer
        Friend WithEvents mnuProgressYear4 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuProgressOverall As System.Windows.Forms.MenuItem
        Friend WithEvents mnuProgressYear1 As System.Windows.Forms.MenuItem
        Friend WithEvents timHighlightSelectedYear As System.Windows.Forms.Timer
        Friend WithEvents timHideProgressMessage As System.Windows.Forms.Timer
        Friend WithEvents picSplash As System.Windows.Forms.PictureBox
        Friend WithEvents mnuCareersAdvice As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
        Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
        Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPlayer09 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPlayer01 As System.Windows.Forms.MenuItem
        Friend WithEvents timDisplayResultsForAMoment As System.Windows.Forms.Timer
        Friend WithEvents mnuPlayer02 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVarious As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPlayer03 As System.Windows.Forms.MenuItem
        Friend WithEvents txtPupilName As System.Windows.Forms.TextBox
        Friend WithEvents fraEditPupilsName As System.Windows.Forms.Panel
        Friend WithEvents lblHSInstructions1 As System.Windows.Forms.Label
        Friend WithEvents lblHSInstructions2 As System.Windows.Forms.Label
        Friend WithEvents mnuPlayer04 As System.Windows.Forms.MenuItem
        Friend WithEvents picPaused As System.Windows.Forms.PictureBox
        Friend WithEvents mnuGraphAll As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuFinalsGraph As System.Windows.Forms.MenuItem
        Friend WithEvents mnuYear3Graph As System.Windows.Forms.MenuItem
        Friend WithEvents mnuYear2Graph As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPlayer05 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuYear1Graph As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuBackgroundPianoOn As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
        Friend WithEvents timHometime As System.Windows.Forms.Timer
        Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuYear4Exam As System.Windows.Forms.MenuItem
        Friend WithEvents mnuYear3Exam As System.Windows.Forms.MenuItem
        Friend WithEvents mnuYear2Exam As System.Windows.Forms.MenuItem
        Friend WithEvents mnuYear1Exam As System.Windows.Forms.MenuItem
        Friend WithEvents timExamMode As System.Windows.Forms.Timer
        Friend WithEvents mnuSoundsOn As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAudio As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuResetCurrentPupilResults As System.Windows.Forms.MenuItem
        Friend WithEvents mnuResetAllPupilsResults As System.Windows.Forms.MenuItem
        Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
        Friend WithEvents mnuByLevel As System.Windows.Forms.MenuItem
        Friend WithEvents mnuByGrade As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPlayer06 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuDisplayClassTopExamResults As System.Windows.Forms.MenuItem
        Friend WithEvents oTv As System.Windows.Forms.TreeView
        Friend WithEvents mnuDisplayClassTopScores As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPlayer07 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuTopClassPerformers As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPlayer08 As System.Windows.Forms.MenuItem
        Friend WithEvents fraRegister As System.Windows.Forms.Panel
#End Region

        ''' <summary>
        ''' Backing store for DefInstance. It stays Nothing until the getter first runs or a value
        ''' is assigned. Main does not assign it itself.
        ''' </summary>
        Shared mInstance As frmBrainSchool
        ''' <summary>
        ''' True only while DefInstance is constructing the shared form, and reset to False before
        ''' the getter returns.
        ''' </summary>
        Shared mIsLoading As Boolean

#Region "Items"
        'variables for the game itself
        Private Const AFKTimeAllowedBeforeCheckForSerialCommsOn As Integer = 5 'in seconds - must be less than tick Tock time
        Private Const AFKTimeAllowedBeforeScreenClearedAndGameExited As Integer = 15 'in seconds - must be less than tick Tock time
        Private Const AFKTimeAllowedOnHSBfrClearScreen As Integer = 30 'in seconds
        ''' <summary>
        ''' Held as whole pence in an Integer, so any total built from it stays exact. For example,
        ''' 4 units come to 300 pence.
        ''' </summary>
        Private Const UnitCostOfFlueticaInPence As Integer = 75
        Private Const SpinnerTimeAllowed As Integer = 40 '40x0.25secs=10secs
        Private Const SW_ScoreTimeAllowed As Integer = 30
        Private Const EducationScoreTimeAllowedForYear1 As Integer = 25 '25 secs
        Private Const EducationScoreTimeAllowedForYears2To4 As Integer = 100 '100secs
        ''' <summary>
        ''' Declared without New, so it is Nothing until something assigns a Collection.
        ''' </summary>
        Dim colStrings As Collection

        Dim straf As String
        ''' <summary>
        ''' The level starts at 1, not 0.
        ''' </summary>
        Dim intCurrentLevel As Int32 = 1
        ''' <summary>
        ''' In VB the bound 6 is the highest index, so this array holds seven images, indices 0
        ''' through 6.
        ''' </summary>
        Dim imSpinnerImages(6) As System.Drawing.Image
        Dim imVal As Int32

        ''' <summary>
        ''' Created with the form through a field initializer, so it exists before
        ''' InitializeComponent runs.
        ''' </summary>
        Dim bkTokens As Backlight = New Backlight
        ''' <summary>
        ''' Integer counters start at 0 with each new form instance.
        ''' </summary>
        Dim intHSInstruction1TimeMsgDisplayed As Int32
        Dim intHSClearScreenAFKTimeOut As Int32
#End Region

#Region "Local Item Declarations"
        ''' <summary>
        ''' The font family name is obtained at runtime from StringTable.Strings.Decode, not written
        ''' in plain text. The size is 24 points and the style is Regular, despite the field name.
        ''' </summary>
        Dim fntFontBold24 As New System.Drawing.Font(StringTable.Strings.Decode("VABhAGgAbwBtAGEA"), 24, System.Drawing.FontStyle.Regular)
        Dim blnSerialComms As Boolean
        Dim blnBusy As Boolean
        Dim intCounter As Int32
        Dim gmMode As GameMode
        Dim intCount1 As Int32
        Dim intCount2 As Int32
        Dim intCount3 As Int32
        Dim intCount4 As Int32
#End Region

#Region "Graphics"

#Region "Local Item Declarations"
        ''' <summary>
        ''' Each Graphics and Bitmap pair is only declared here. The Graphics objects must be
        ''' created from their bitmaps before anything draws to them.
        ''' </summary>
        Dim grScreen As System.Drawing.Graphics
        Dim bmScreen As System.Drawing.Bitmap
        Dim grHSInfo As System.Drawing.Graphics
        Dim imHSInfo As System.Drawing.Bitmap
        Dim iaAttr As System.Drawing.Imaging.ImageAttributes
        Dim imImage As System.Drawing.Image
        Dim brushBlack As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim pnBlack As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
        ''' <summary>
        ''' Captured once, when the form is constructed. It refers to the assembly that contains
        ''' this form's code.
        ''' </summary>
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim stmResource As System.IO.Stream
        Dim pdCurrent As PlayerData
        Dim taTarget1 As TargetArea
        Dim taTarget2 As TargetArea
        Dim taTarget3 As TargetArea
        Dim taTarget4 As TargetArea
        Dim bmGameDisplay As System.Drawing.Bitmap
        Dim brushWhite As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.White)
        Dim pnWhite As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.White)
        ''' <summary>
        ''' Each colour has a brush for fills and a pen for outlines with identical values. Red is
        ''' (225, 0, 0), yellow (255, 206, 0) and grey (175, 175, 175), so filled shapes and their
        ''' outlines match.
        ''' </summary>
        Dim brushRed As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(225, 0, 0))
        Dim pnRed As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.FromArgb(225, 0, 0))
        Dim brushYellow As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 206, 0))
        Dim pnYellow As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, 206, 0))
        Dim brushGreen As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Green)
        Dim pnGreen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Green)
        Dim brushBlue As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Blue)
        Dim pnBlue As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Blue)
        Dim brushGrey As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(175, 175, 175))
        Dim pnGrey As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.FromArgb(175, 175, 175))
        ''' <summary>
        ''' Upper bound 3 gives four bitmap slots, indices 0 through 3.
        ''' </summary>
        Dim imMuteUnMute(3) As System.Drawing.Bitmap
        ''' <summary>
        ''' Six Box fields, left at their default value until something assigns them.
        ''' </summary>
        Dim box1 As Box
        Dim box2 As Box
        Dim box3 As Box
        Dim box4 As Box
        Dim box5 As Box
        Dim box6 As Box
#End Region

#End Region

        'power management
        Public Declare Function KernelIoControl Lib "coredll.dll" Alias "KernelIoControl" (ByVal dwIoControlCode As Integer, ByVal lpInBuf As IntPtr, ByVal nInBufSize As Integer, ByVal buf() As Byte, ByVal nOutBufSize As Integer, ByRef lpBytesReturned As Integer) As Integer

        ''' <summary>
        ''' VB runs the field initializers above after MyBase.New and before InitializeComponent.
        ''' That order means the brushes, pens, font and Backlight object are ready before any
        ''' control setup code uses them.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Application.Run makes this new form the main window. It blocks until the form closes,
        ''' then the application exits.
        ''' </summary>
        Public Shared Sub Main()
            System.Windows.Forms.Application.Run(New frmBrainSchool())
        End Sub

        ''' <summary>
        ''' Lazily builds one shared form on first read and returns the same object afterwards.
        ''' </summary>
        Public Shared Property DefInstance() As frmBrainSchool
            Get
                ' The check and the assignment are not locked, so only one thread should read this
                ' property.
                If mInstance Is Nothing Then
                    ' The flag is raised around the constructor, so it is True during
                    ' InitializeComponent and field initialization for this instance only.
                    mIsLoading = True
                    mInstance = New frmBrainSchool()
                    mIsLoading = False
                End If
                Return mInstance
            End Get
            Set(ByVal value As frmBrainSchool)
                ' Assigning Nothing clears the shared form, and the next Get builds a new one.
                ' Assigning a form makes later reads return that object.
                mInstance = value
            End Set
        End Property

        ''' <summary>
        ''' Forwards the disposing flag to the base Form, which disposes the form's handle and
        ''' controls.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
