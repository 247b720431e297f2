Namespace BrainSchool
    ''' <summary>
    ''' A game's own form. DefInstance is its one open instance, made anew once the last one has been
    ''' closed; a game that closes before it is completed is aborted.
    ''' </summary>
    Public Class GameForm(Of TForm As {GameForm(Of TForm), New})
        Inherits System.Windows.Forms.Form

        Private Shared mInstance As TForm

        Public Shared Property DefInstance() As TForm
            Get
                If mInstance Is Nothing OrElse mInstance.IsDisposed Then mInstance = New TForm()
                Return mInstance
            End Get
            Set(ByVal value As TForm)
                mInstance = value
            End Set
        End Property

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            OpenAtMainWindow(Me)
            MyBase.OnLoad(e)
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            If Not Imaging.AppState.RoundState.Completed Then Imaging.AppState.RoundState.Aborted = True
            MyBase.OnFormClosed(e)
        End Sub
    End Class

    Friend Module GameWindows
        ''' <summary>
        ''' A game's form opens where the main window is, so the whole of it is on the screen.
        ''' </summary>
        Friend Sub OpenAtMainWindow(ByVal game As Form)
            game.StartPosition = FormStartPosition.Manual
            game.Location = Application.OpenForms.OfType(Of frmBrainSchool)().First().Location
        End Sub
    End Module

    ' The games of which the tree holds no code: each is its plain form.
    Public Class frmTTables : Inherits GameForm(Of frmTTables) : End Class
    Public Class frmMaze : Inherits GameForm(Of frmMaze) : End Class
    Public Class frmMagicHats : Inherits GameForm(Of frmMagicHats) : End Class
    Public Class frmTwins : Inherits GameForm(Of frmTwins) : End Class
    Public Class frmPlasticPuzzle : Inherits GameForm(Of frmPlasticPuzzle) : End Class
    Public Class frmWordsworth : Inherits GameForm(Of frmWordsworth) : End Class
    Public Class frmHeaviest : Inherits GameForm(Of frmHeaviest) : End Class
    Public Class frmSchoolTrip : Inherits GameForm(Of frmSchoolTrip) : End Class
    Public Class frmMusicLessons : Inherits GameForm(Of frmMusicLessons) : End Class
    Public Class frmSyllables : Inherits GameForm(Of frmSyllables) : End Class
    Public Class frmSchoolBus : Inherits GameForm(Of frmSchoolBus) : End Class
End Namespace
