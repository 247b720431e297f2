Option Strict Off
Option Explicit On 
Imports hssNET
Namespace BrainSchool
Partial Public Class frmBrainSchool
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	''' <summary>
	''' Creates the main window's controls: the menus, the timers, the game display, the splash and
	''' the two panels for a pupil's name and for registration.
	''' </summary>
	Private Sub InitializeComponent()
		Me.MainMenu1 = New System.Windows.Forms.MainMenu()
		Me.mnuMain = New System.Windows.Forms.MenuItem()
		Me.MenuItem2 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer01 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer02 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer03 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer04 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer05 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer06 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer07 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer08 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer09 = New System.Windows.Forms.MenuItem()
		Me.mnuPlayer10 = New System.Windows.Forms.MenuItem()
		Me.MenuItem3 = New System.Windows.Forms.MenuItem()
		Me.mnuEditPlayerName = New System.Windows.Forms.MenuItem()
		Me.mnuResetCurrentPupilResults = New System.Windows.Forms.MenuItem()
		Me.mnuResetAllPupilsResults = New System.Windows.Forms.MenuItem()
		Me.mnuTestPupil = New System.Windows.Forms.MenuItem()
		Me.mnuYear1Exam = New System.Windows.Forms.MenuItem()
		Me.mnuYear2Exam = New System.Windows.Forms.MenuItem()
		Me.mnuYear3Exam = New System.Windows.Forms.MenuItem()
		Me.mnuYear4Exam = New System.Windows.Forms.MenuItem()
		Me.mnuMyScore = New System.Windows.Forms.MenuItem()
		Me.mnuProgressYear1 = New System.Windows.Forms.MenuItem()
		Me.mnuProgressYear2 = New System.Windows.Forms.MenuItem()
		Me.mnuProgressYear3 = New System.Windows.Forms.MenuItem()
		Me.mnuProgressYear4 = New System.Windows.Forms.MenuItem()
		Me.MenuItem4 = New System.Windows.Forms.MenuItem()
		Me.mnuProgressOverall = New System.Windows.Forms.MenuItem()
		Me.mnuMyExamResults = New System.Windows.Forms.MenuItem()
		Me.mnuYear1Graph = New System.Windows.Forms.MenuItem()
		Me.mnuYear2Graph = New System.Windows.Forms.MenuItem()
		Me.mnuYear3Graph = New System.Windows.Forms.MenuItem()
		Me.mnuFinalsGraph = New System.Windows.Forms.MenuItem()
		Me.MenuItem9 = New System.Windows.Forms.MenuItem()
		Me.mnuGraphAll = New System.Windows.Forms.MenuItem()
		Me.mnuTopClassPerformers = New System.Windows.Forms.MenuItem()
		Me.mnuDisplayClassTopScores = New System.Windows.Forms.MenuItem()
		Me.mnuDisplayClassTopExamResults = New System.Windows.Forms.MenuItem()
		Me.MenuItem16 = New System.Windows.Forms.MenuItem()
		Me.mnuByGrade = New System.Windows.Forms.MenuItem()
		Me.mnuByLevel = New System.Windows.Forms.MenuItem()
		Me.mnuAudio = New System.Windows.Forms.MenuItem()
		Me.mnuSoundsOn = New System.Windows.Forms.MenuItem()
		Me.mnuBackgroundPianoOn = New System.Windows.Forms.MenuItem()
		Me.MenuItem1 = New System.Windows.Forms.MenuItem()
		Me.mnuHowToPlay = New System.Windows.Forms.MenuItem()
		Me.mnuCareersAdvice = New System.Windows.Forms.MenuItem()
		Me.MenuItem5 = New System.Windows.Forms.MenuItem()
		Me.mnuAbout = New System.Windows.Forms.MenuItem()
		Me.mnuCredits = New System.Windows.Forms.MenuItem()
		Me.mnuOtherTitles = New System.Windows.Forms.MenuItem()
		Me.mnuFeedback = New System.Windows.Forms.MenuItem()
		Me.MenuItem8 = New System.Windows.Forms.MenuItem()
		Me.mnuRegister = New System.Windows.Forms.MenuItem()
		Me.MenuItem31 = New System.Windows.Forms.MenuItem()
		Me.MenuItem36 = New System.Windows.Forms.MenuItem()
		Me.MenuItem58 = New System.Windows.Forms.MenuItem()
		Me.MenuItem59 = New System.Windows.Forms.MenuItem()
		Me.mnuVarious = New System.Windows.Forms.MenuItem()
		Me.timStartGame = New System.Windows.Forms.Timer()
		Me.timDisplayLevelInfo = New System.Windows.Forms.Timer()
		Me.timDelayB4WeDisplayTargetInfo = New System.Windows.Forms.Timer()
		Me.timDisplayLevelAndTargetInfoForAMomentLonger = New System.Windows.Forms.Timer()
		Me.timDisplayTimeOut = New System.Windows.Forms.Timer()
		Me.timDisplayTimeOutForAMomentLonger = New System.Windows.Forms.Timer()
		Me.timHideExpertMessage = New System.Windows.Forms.Timer()
		Me.timStartPiano = New System.Windows.Forms.Timer()
		Me.timHighlightSelectedYear = New System.Windows.Forms.Timer()
		Me.timHideProgressMessage = New System.Windows.Forms.Timer()
		Me.timDisplayResultsForAMoment = New System.Windows.Forms.Timer()
		Me.timHometime = New System.Windows.Forms.Timer()
		Me.timExamMode = New System.Windows.Forms.Timer()
		Me.picGameDisplay = New System.Windows.Forms.PictureBox()
		Me.picSplash = New System.Windows.Forms.PictureBox()
		Me.picPaused = New System.Windows.Forms.PictureBox()
		Me.picRegScreen = New System.Windows.Forms.PictureBox()
		Me.fraEditPupilsName = New System.Windows.Forms.Panel()
		Me.txtPupilName = New System.Windows.Forms.TextBox()
		Me.lblHSInstructions1 = New System.Windows.Forms.Label()
		Me.lblHSInstructions2 = New System.Windows.Forms.Label()
		Me.fraRegister = New System.Windows.Forms.Panel()
		Me.lblSerial = New System.Windows.Forms.Label()
		Me.txtRegistrationCode = New System.Windows.Forms.TextBox()
		Me.lblPurchaseWebsite = New System.Windows.Forms.Label()
		Me.ListBox1 = New System.Windows.Forms.ListBox()
		Me.oTv = New System.Windows.Forms.TreeView()
		Me.MainMenu1.MenuItems.Add(Me.mnuMain)
		Me.mnuMain.Text = "Menu"
		Me.mnuMain.MenuItems.Add(Me.MenuItem2)
		Me.MenuItem2.Text = "Pupils"
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer01)
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer02)
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer03)
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer04)
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer05)
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer06)
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer07)
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer08)
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer09)
		Me.MenuItem2.MenuItems.Add(Me.mnuPlayer10)
		Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
		Me.MenuItem3.Text = "-"
		Me.MenuItem2.MenuItems.Add(Me.mnuEditPlayerName)
		Me.mnuEditPlayerName.Text = "Edit Pupil's Name..."
		Me.MenuItem2.MenuItems.Add(Me.mnuResetCurrentPupilResults)
		Me.mnuResetCurrentPupilResults.Text = "Reset Pupil's Results"
		Me.MenuItem2.MenuItems.Add(Me.mnuResetAllPupilsResults)
		Me.mnuResetAllPupilsResults.Text = "Reset All Pupils' Results"
		Me.mnuMain.MenuItems.Add(Me.mnuTestPupil)
		Me.mnuTestPupil.Text = "Exams"
		Me.mnuTestPupil.MenuItems.Add(Me.mnuYear1Exam)
		Me.mnuYear1Exam.Text = "Year 1 Exam"
		Me.mnuTestPupil.MenuItems.Add(Me.mnuYear2Exam)
		Me.mnuYear2Exam.Text = "Year 2 Exam"
		Me.mnuTestPupil.MenuItems.Add(Me.mnuYear3Exam)
		Me.mnuYear3Exam.Text = "Year 3 Exam"
		Me.mnuTestPupil.MenuItems.Add(Me.mnuYear4Exam)
		Me.mnuYear4Exam.Text = "Year 4 Exam"
		Me.mnuMain.MenuItems.Add(Me.mnuMyScore)
		Me.mnuMyScore.Text = "Progress"
		Me.mnuMyScore.MenuItems.Add(Me.mnuProgressYear1)
		Me.mnuProgressYear1.Text = "Year 1"
		Me.mnuMyScore.MenuItems.Add(Me.mnuProgressYear2)
		Me.mnuProgressYear2.Text = "Year 2"
		Me.mnuMyScore.MenuItems.Add(Me.mnuProgressYear3)
		Me.mnuProgressYear3.Text = "Year 3"
		Me.mnuMyScore.MenuItems.Add(Me.mnuProgressYear4)
		Me.mnuProgressYear4.Text = "Year 4"
		Me.mnuMyScore.MenuItems.Add(Me.MenuItem4)
		Me.MenuItem4.Text = "-"
		Me.mnuMyScore.MenuItems.Add(Me.mnuProgressOverall)
		Me.mnuProgressOverall.Text = "Overall"
		Me.mnuMain.MenuItems.Add(Me.mnuMyExamResults)
		Me.mnuMyExamResults.Text = "Exam Graphs"
		Me.mnuMyExamResults.MenuItems.Add(Me.mnuYear1Graph)
		Me.mnuYear1Graph.Text = "Year 1"
		Me.mnuMyExamResults.MenuItems.Add(Me.mnuYear2Graph)
		Me.mnuYear2Graph.Text = "Year 2"
		Me.mnuMyExamResults.MenuItems.Add(Me.mnuYear3Graph)
		Me.mnuYear3Graph.Text = "Year 3"
		Me.mnuMyExamResults.MenuItems.Add(Me.mnuFinalsGraph)
		Me.mnuFinalsGraph.Text = "Finals"
		Me.mnuMyExamResults.MenuItems.Add(Me.MenuItem9)
		Me.MenuItem9.Text = "-"
		Me.mnuMyExamResults.MenuItems.Add(Me.mnuGraphAll)
		Me.mnuGraphAll.Text = "All"
		Me.mnuMain.MenuItems.Add(Me.mnuTopClassPerformers)
		Me.mnuTopClassPerformers.Text = "Class"
		Me.mnuTopClassPerformers.MenuItems.Add(Me.mnuDisplayClassTopScores)
		Me.mnuDisplayClassTopScores.Text = "Top Scores"
		Me.mnuTopClassPerformers.MenuItems.Add(Me.mnuDisplayClassTopExamResults)
		Me.mnuDisplayClassTopExamResults.Text = "Top Exam Results"
		Me.mnuTopClassPerformers.MenuItems.Add(Me.MenuItem16)
		Me.MenuItem16.Text = "-"
		Me.mnuTopClassPerformers.MenuItems.Add(Me.mnuByGrade)
		Me.mnuByGrade.Text = "By Grade"
		Me.mnuTopClassPerformers.MenuItems.Add(Me.mnuByLevel)
		Me.mnuByLevel.Text = "By Level"
		Me.mnuMain.MenuItems.Add(Me.mnuAudio)
		Me.mnuAudio.Text = "Sound"
		Me.mnuAudio.MenuItems.Add(Me.mnuSoundsOn)
		Me.mnuSoundsOn.Text = "Sounds"
		Me.mnuAudio.MenuItems.Add(Me.mnuBackgroundPianoOn)
		Me.mnuBackgroundPianoOn.Text = "Background Piano"
		Me.mnuMain.MenuItems.Add(Me.MenuItem1)
		Me.MenuItem1.Text = "Help"
		Me.MenuItem1.MenuItems.Add(Me.mnuHowToPlay)
		Me.mnuHowToPlay.Text = "How to Play"
		Me.MenuItem1.MenuItems.Add(Me.mnuCareersAdvice)
		Me.mnuCareersAdvice.Text = "Careers Advice"
		Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
		Me.MenuItem5.Text = "-"
		Me.MenuItem1.MenuItems.Add(Me.mnuAbout)
		Me.mnuAbout.Text = "About"
		Me.MenuItem1.MenuItems.Add(Me.mnuCredits)
		Me.mnuCredits.Text = "Credits"
		Me.MenuItem1.MenuItems.Add(Me.mnuOtherTitles)
		Me.mnuOtherTitles.Text = "Other Titles"
		Me.MenuItem1.MenuItems.Add(Me.mnuFeedback)
		Me.mnuFeedback.Text = "Feedback"
		Me.MenuItem1.MenuItems.Add(Me.MenuItem8)
		Me.MenuItem8.Text = "-"
		Me.MenuItem1.MenuItems.Add(Me.mnuRegister)
		Me.mnuRegister.Text = "Register..."
		Me.mnuMain.MenuItems.Add(Me.MenuItem31)
		Me.MenuItem31.Text = "-"
		Me.mnuMain.MenuItems.Add(Me.MenuItem36)
		Me.MenuItem36.Text = "-"
		Me.mnuMain.MenuItems.Add(Me.MenuItem58)
		Me.MenuItem58.Text = "-"
		Me.mnuMain.MenuItems.Add(Me.MenuItem59)
		Me.MenuItem59.Text = "-"
		Me.MainMenu1.MenuItems.Add(Me.mnuVarious)
		Me.mnuVarious.Text = "More"
		Me.mnuPlayer01.RadioCheck = True
		Me.mnuPlayer02.RadioCheck = True
		Me.mnuPlayer03.RadioCheck = True
		Me.mnuPlayer04.RadioCheck = True
		Me.mnuPlayer05.RadioCheck = True
		Me.mnuPlayer06.RadioCheck = True
		Me.mnuPlayer07.RadioCheck = True
		Me.mnuPlayer08.RadioCheck = True
		Me.mnuPlayer09.RadioCheck = True
		Me.mnuPlayer10.RadioCheck = True
		Me.mnuMain.Enabled = False
		Me.mnuVarious.Enabled = False
		Me.timDisplayLevelInfo.Interval = 1000
		Me.timDelayB4WeDisplayTargetInfo.Interval = 1000
		Me.timDisplayTimeOut.Interval = 2000
		Me.timDisplayTimeOutForAMomentLonger.Interval = 2500
		Me.timHighlightSelectedYear.Interval = 1000
		Me.timDisplayResultsForAMoment.Interval = 2500
		Me.timHideExpertMessage.Interval = 2500
		Me.timHideProgressMessage.Interval = 2500
		Me.timStartPiano.Interval = 1000
		Me.timExamMode.Interval = 1000
		Me.timHometime.Interval = 1000
		Me.lblHSInstructions1.SetBounds(8, 8, 220, 20)
		Me.lblHSInstructions1.Text = "Type the pupil's name"
		Me.txtPupilName.SetBounds(8, 32, 220, 20)
		Me.lblHSInstructions2.SetBounds(8, 60, 220, 20)
		Me.lblHSInstructions2.Text = "then press Enter."
		Me.fraEditPupilsName.Controls.AddRange(New Control() {Me.lblHSInstructions1, Me.txtPupilName, Me.lblHSInstructions2})
		Me.fraEditPupilsName.SetBounds(4, 40, 236, 88)
		Me.fraEditPupilsName.BackColor = Color.White
		Me.fraEditPupilsName.BorderStyle = BorderStyle.FixedSingle
		Me.fraEditPupilsName.Visible = False

		Me.picRegScreen.SetBounds(0, 0, 236, 40)
		Me.lblSerial.SetBounds(8, 44, 220, 20)
		Me.txtRegistrationCode.SetBounds(8, 68, 220, 20)
		Me.lblPurchaseWebsite.SetBounds(8, 96, 220, 20)
		Me.fraRegister.Controls.AddRange(New Control() {Me.picRegScreen, Me.lblSerial, Me.txtRegistrationCode, Me.lblPurchaseWebsite})
		Me.fraRegister.SetBounds(4, 40, 236, 124)
		Me.fraRegister.BackColor = Color.White
		Me.fraRegister.BorderStyle = BorderStyle.FixedSingle
		Me.fraRegister.Visible = False

		Me.picPaused.Visible = False
		Me.ListBox1.Visible = False
		Me.oTv.Visible = False
		Me.picSplash.SizeMode = PictureBoxSizeMode.StretchImage
		Me.picGameDisplay.SetBounds(0, 0, 480, 640)

		Me.Controls.AddRange(New Control() {Me.fraEditPupilsName, Me.fraRegister, Me.picPaused, Me.ListBox1, Me.oTv, Me.picSplash, Me.picGameDisplay})
		Me.BackColor = Color.White
		Me.ClientSize = New Size(480, 640)
		Me.Menu = Me.MainMenu1
		Me.Text = ""
	End Sub
#End Region
	
End Class
End Namespace
