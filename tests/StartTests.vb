Imports BrainSchool
Imports Imaging

''' <summary>
''' The start path: the defaults, the data file and the main window as Sub Main opens it.
''' </summary>
<Collection("Main window")>
Public Class StartTests

    Private Shared Sub UseFolder(ByVal folder As String)
        System.IO.Directory.CreateDirectory(folder)
        AppState.AppFolder = folder
        System.IO.File.Delete(frmBrainSchool.DataFilePath())
    End Sub

    <Fact>
    Public Sub LoadDefaultsSizesAndFillsTheGrids()
        GameConfig.DefaultsLoader.LoadDefaults()
        Assert.Equal(15, AppState.FirstGame.MaxNumber(1))
        Assert.Equal(1000.0, AppState.PointValues.BeginnerTime)
        Assert.Equal(6, AppState.TwentiethGame.QuizLength.Length)
    End Sub

    <Fact>
    Public Sub TheDataFileIsWrittenAtTheFirstStartAndReadBackAtTheNext()
        UseFolder(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "BrainSchoolData" & Guid.NewGuid().ToString("N")))
        Using form As New frmBrainSchool()
            form.LoadSettings()
            form.LoadProfile()
            form.LoadGameData()
            Assert.True(System.IO.File.Exists(frmBrainSchool.DataFilePath()))
            Dim firstName As String = AppState.PupilRecords(3).Caption
            Assert.False(String.IsNullOrEmpty(firstName))

            AppState.PupilRecords(3).Caption = "Ann"
            AppState.PupilRecords(3).Exercise05Completed(2) = True
            AppState.CurrentPupil = 3
            AppState.ProgramOptions.SoundsEnabled = "0"
            frmBrainSchool.SaveRecords()

            AppState.PupilRecords(3).Caption = firstName
            AppState.PupilRecords(3).Exercise05Completed(2) = False
            AppState.CurrentPupil = 1
            form.LoadSettings()
            form.LoadProfile()
            form.LoadGameData()
            Assert.Equal("Ann", AppState.PupilRecords(3).Caption)
            Assert.True(AppState.PupilRecords(3).Exercise05Completed(2))
            Assert.False(AppState.PupilRecords(4).Exercise05Completed(2))
            Assert.Equal(3, AppState.CurrentPupil)
            Assert.Equal("0", AppState.ProgramOptions.SoundsEnabled)
        End Using
    End Sub

    <Fact>
    Public Sub TheMainWindowOpensOnTheFirstMenuPageAndRedrawsWhenResized()
        UseFolder(System.IO.Path.GetDirectoryName(GetType(frmBrainSchool).Assembly.Location))
        Using form As New frmBrainSchool()
            form.Show()
            Application.DoEvents()
            Assert.False(form.picSplash.Visible)
            Assert.True(form.mnuMain.Enabled)
            Assert.Equal(AppState.PupilRecords(AppState.CurrentPupil).Caption, form.Text)
            Assert.True(form.mnuPlayer01.Checked)
            Assert.NotNull(form.picGameDisplay.Image)
            Assert.True(AppState.ScreenLayout.LargeScreen)

            form.ClientSize = New Size(240, 320)
            Application.DoEvents()
            Assert.True(AppState.ScreenLayout.SmallScreen And AppState.ScreenLayout.SmallScreenDetailed)
            Assert.Equal(form.Width, form.picGameDisplay.Image.Width)
        End Using
    End Sub

End Class
