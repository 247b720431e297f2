Imports BrainSchool
Imports Imaging

<Collection("Main window")>
Public Class MenuTests

    <Fact>
    Public Sub ChoosingAPupilChecksItShowsTheNameAndIsKept()
        Dim form As frmBrainSchool = MainWindow.Open()
        form.mnuPlayer03.PerformClick()
        Assert.Equal(3, AppState.CurrentPupil)
        Assert.True(form.mnuPlayer03.Checked)
        Assert.False(form.mnuPlayer01.Checked)
        Assert.Equal(form.mnuPlayer03.Text, form.Text)
        form = MainWindow.Restart(form)
        Assert.Equal(3, AppState.CurrentPupil)
        form.Dispose()
    End Sub

    Private Shared Sub Rename(ByVal form As frmBrainSchool, ByVal name As String)
        form.mnuEditPlayerName.PerformClick()
        Assert.True(form.fraEditPupilsName.Visible)
        form.txtPupilName.Text = name
        GetType(frmBrainSchool).GetMethod("txtPupilName_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form.txtPupilName, New KeyEventArgs(Keys.Enter)})
        Assert.False(form.fraEditPupilsName.Visible)
    End Sub

    <Fact>
    Public Sub ARenamedPupilKeepsTheNameAfterARestart()
        Dim form As frmBrainSchool = MainWindow.Open()
        form.mnuPlayer03.PerformClick()
        Rename(form, "Ann")
        Assert.Equal("Ann", form.Text)
        form = MainWindow.Restart(form)
        Assert.Equal("Ann", form.mnuPlayer03.Text)
        Assert.Equal("Ann", form.Text)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub ResettingClearsOnlyTheCurrentPupilUnlessAllAreAskedAndKeepsTheNames()
        Dim form As frmBrainSchool = MainWindow.Open()
        form.mnuPlayer04.PerformClick()
        MainWindow.PlayHeaviest(form, 10)
        form.mnuPlayer03.PerformClick()
        Rename(form, "Ann")
        MainWindow.PlayHeaviest(form, 10)
        form.mnuResetCurrentPupilResults.PerformClick()
        Assert.False(AppState.PupilRecords(3).Exercise02Completed(1))
        Assert.True(AppState.PupilRecords(4).Exercise02Completed(1))
        form.mnuResetAllPupilsResults.PerformClick()
        Assert.False(AppState.PupilRecords(4).Exercise02Completed(1))
        form = MainWindow.Restart(form)
        Assert.Equal("Ann", form.mnuPlayer03.Text)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub SoundAndPianoSwitchesAreKeptAfterARestart()
        Dim form As frmBrainSchool = MainWindow.Open()
        Assert.True(form.mnuSoundsOn.Checked And form.mnuBackgroundPianoOn.Checked)
        form.mnuSoundsOn.PerformClick()
        form.mnuBackgroundPianoOn.PerformClick()
        form = MainWindow.Restart(form)
        Assert.False(form.mnuSoundsOn.Checked)
        Assert.False(form.mnuBackgroundPianoOn.Checked)
        form.mnuBackgroundPianoOn.PerformClick()
        Assert.Same(AppState.BackgroundSound, AppState.RightSpeaker.Played.Last())
        form.Dispose()
    End Sub

    <Fact>
    Public Sub TheSoftKeyMovesThroughTheFourPagesAndBack()
        Dim form As frmBrainSchool = MainWindow.Open()
        Dim pages As New System.Collections.Generic.List(Of String)
        For page As Integer = 1 To 5
            Dim picture As Bitmap = CType(form.picGameDisplay.Image, Bitmap)
            Dim stream As New System.IO.MemoryStream()
            picture.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
            pages.Add(Convert.ToBase64String(stream.ToArray()))
            form.mnuVarious.PerformClick()
        Next
        Assert.Equal(4, pages.Take(4).Distinct().Count())
        Assert.Equal(pages(0), pages(4))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub EachInformationItemShowsItsMessage()
        Dim form As frmBrainSchool = MainWindow.Open()
        For Each item As MenuItem In {form.mnuAbout, form.mnuCredits, form.mnuOtherTitles, form.mnuHowToPlay, form.mnuFeedback, form.mnuCareersAdvice}
            Assert.Equal(item.Text, MainWindow.MessageCaption(item))
        Next
        form.Dispose()
    End Sub

    <Fact>
    Public Sub RegisterShowsThePanel()
        Dim form As frmBrainSchool = MainWindow.Open()
        form.mnuRegister.PerformClick()
        Assert.True(form.fraRegister.Visible)
        form.Dispose()
    End Sub

End Class
