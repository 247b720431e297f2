Namespace App.Graphics
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' WithEvents lets methods bind to these menu items through Handles clauses; assigning another
    ''' item to one of these fields moves those handlers to the new item, and setting it to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents mnuProgressYear3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProgressYear4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProgressOverall As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread through the message loop, so their handlers
    ''' may touch controls directly, but a slow handler holds up input and other timers.
    ''' </summary>
    Friend WithEvents timHighlightSelectedYear As System.Windows.Forms.Timer
    Friend WithEvents timHideProgressMessage As System.Windows.Forms.Timer
    Friend WithEvents mnuCareersAdvice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditPlayerName As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The ten player slots are separate fields with no array grouping them, so any per-player
    ''' change has to be repeated for each of the ten.
    ''' </summary>
    Friend WithEvents mnuPlayer01 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayer02 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayer03 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayer04 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayer05 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayer06 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayer07 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayer08 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayer09 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayer10 As System.Windows.Forms.MenuItem
    Friend WithEvents timHideExpertMessage As System.Windows.Forms.Timer
    Friend WithEvents mnuTestPupil As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMyExamResults As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMyScore As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTopClassPerformers As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDisplayClassTopScores As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDisplayClassTopExamResults As System.Windows.Forms.MenuItem
    Friend WithEvents mnuByGrade As System.Windows.Forms.MenuItem
    Friend WithEvents mnuByLevel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetAllPupilsResults As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetCurrentPupilResults As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAudio As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSoundsOn As System.Windows.Forms.MenuItem
    Friend WithEvents timExamMode As System.Windows.Forms.Timer
    Friend WithEvents mnuYear1Exam As System.Windows.Forms.MenuItem
    Friend WithEvents mnuYear2Exam As System.Windows.Forms.MenuItem
    Friend WithEvents mnuYear3Exam As System.Windows.Forms.MenuItem
    Friend WithEvents mnuYear4Exam As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents timHometime As System.Windows.Forms.Timer
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackgroundPianoOn As System.Windows.Forms.MenuItem
    Friend WithEvents mnuYear1Graph As System.Windows.Forms.MenuItem
    Friend WithEvents mnuYear2Graph As System.Windows.Forms.MenuItem
    Friend WithEvents mnuYear3Graph As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFinalsGraph As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGraphAll As System.Windows.Forms.MenuItem
    Friend WithEvents picPaused As System.Windows.Forms.PictureBox
    Friend WithEvents lblHSInstructions2 As System.Windows.Forms.Label
    Friend WithEvents lblHSInstructions1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The name editor is a panel on this form rather than a separate dialog, so the rest of the
    ''' window stays usable while it is shown.
    ''' </summary>
    Friend WithEvents fraEditPupilsName As System.Windows.Forms.Panel
    Friend WithEvents txtPupilName As System.Windows.Forms.TextBox
    Friend WithEvents picSplash As System.Windows.Forms.PictureBox
    Friend WithEvents timStartPiano As System.Windows.Forms.Timer
#End Region

End Class
End Namespace
