Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region "Pupils"
    Private Sub mnuPlayer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPlayer01.Click, mnuPlayer02.Click, mnuPlayer03.Click, mnuPlayer04.Click, mnuPlayer05.Click, mnuPlayer06.Click, mnuPlayer07.Click, mnuPlayer08.Click, mnuPlayer09.Click, mnuPlayer10.Click
        Imaging.AppState.CurrentPupil = CType(sender, MenuItem).Index + 1
        ShowPupil()
    End Sub

    ''' <summary>
    ''' Shows the current pupil in the menu and the caption, saves the records and redraws the page.
    ''' </summary>
    Private Sub ShowPupil()
        ApplySettings()
        Text = Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Caption
        SaveRecords()
        DrawMenuPage()
    End Sub

    Private Sub mnuEditPlayerName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditPlayerName.Click
        txtPupilName.Text = Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Caption
        fraEditPupilsName.Visible = True
        fraEditPupilsName.BringToFront()
        txtPupilName.Focus()
    End Sub

    Private Sub txtPupilName_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPupilName.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        e.SuppressKeyPress = True
        If txtPupilName.Text.Trim() <> "" Then Imaging.AppState.PupilRecords(Imaging.AppState.CurrentPupil).Caption = txtPupilName.Text.Trim()
        fraEditPupilsName.Visible = False
        ShowPupil()
    End Sub

    Private Sub mnuResetCurrentPupilResults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuResetCurrentPupilResults.Click
        ResetResults(Imaging.AppState.CurrentPupil)
        ShowPupil()
    End Sub

    Private Sub mnuResetAllPupilsResults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuResetAllPupilsResults.Click
        For pupil As Integer = 1 To 10
            ResetResults(pupil)
        Next
        ShowPupil()
    End Sub

    ''' <summary>
    ''' A pupil's results start again as InitializeLevel starts them; the pupil keeps the name.
    ''' </summary>
    Private Sub ResetResults(ByVal pupil As Integer)
        Dim name As String = Imaging.AppState.PupilRecords(pupil).Caption
        InitializeLevel(pupil)
        Imaging.AppState.PupilRecords(pupil).Caption = name
    End Sub
#End Region

#Region "Options"
    Private Sub mnuSoundsOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSoundsOn.Click
        mnuSoundsOn.Checked = Not mnuSoundsOn.Checked
        Imaging.AppState.ProgramOptions.SoundsEnabled = If(mnuSoundsOn.Checked, StringDecoder.TextCodec.Decode("MQA="), "0")
        SaveRecords()
    End Sub

    Private Sub mnuBackgroundPianoOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackgroundPianoOn.Click
        mnuBackgroundPianoOn.Checked = Not mnuBackgroundPianoOn.Checked
        Imaging.AppState.ProgramOptions.PianoEnabled = If(mnuBackgroundPianoOn.Checked, StringDecoder.TextCodec.Decode("MQA="), "0")
        SaveRecords()
        UpdatePiano()
    End Sub

    Private Sub timStartPiano_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timStartPiano.Tick
        timStartPiano.Enabled = False
        UpdatePiano()
    End Sub

    ''' <summary>
    ''' The soft key moves to the next of the four menu pages, and after the fourth back to the first.
    ''' </summary>
    Private Sub mnuVarious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVarious.Click
        _selectedIndex = (_selectedIndex + 1) Mod 4
        DrawMenuPage()
    End Sub
#End Region

#Region "Information and registration"
    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim name As System.Reflection.AssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName()
        MsgBox(name.Name & " version " & name.Version.ToString(), MsgBoxStyle.Information, "About")
    End Sub

    Private Sub mnuCredits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCredits.Click
        MsgBox("Games, exams, progress and class reports for a class of ten pupils.", MsgBoxStyle.Information, "Credits")
    End Sub

    Private Sub mnuOtherTitles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOtherTitles.Click
        MsgBox("This program holds twenty games on four menu pages, each at five levels.", MsgBoxStyle.Information, "Other Titles")
    End Sub

    Private Sub mnuHowToPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHowToPlay.Click
        MsgBox("Choose a pupil from the Pupils menu, a page with More, then a game and a level (the columns 1 to 5). Full marks at a level unlock the next one.", MsgBoxStyle.Information, "How to Play")
    End Sub

    Private Sub mnuFeedback_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFeedback.Click
        MsgBox("Each game shows your score when it ends; the Progress and Exam Graphs menus show how you are doing.", MsgBoxStyle.Information, "Feedback")
    End Sub

    Private Sub mnuCareersAdvice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCareersAdvice.Click
        MsgBox("The games practise number, shape, word and memory skills; the exams check them for each year.", MsgBoxStyle.Information, "Careers Advice")
    End Sub

    ''' <summary>
    ''' Shows or hides the registration panel. Nothing here accepts a code.
    ''' </summary>
    Private Sub mnuRegister_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRegister.Click
        lblSerial.Text = "Registration code:"
        lblPurchaseWebsite.Text = "Purchase a code to register this copy."
        fraRegister.Visible = Not fraRegister.Visible
        fraRegister.BringToFront()
    End Sub
#End Region

End Class
End Namespace
