Namespace BrainSchool
    ''' <summary>
    ''' A game played on one of the program's panels, at the level the main window passes in. The
    ''' line at the top shows the stage and the last mark; the counts reach the main window as the
    ''' round goes, so an exam that runs out of time scores what was answered, and the round's time
    ''' when the last stage is done.
    ''' </summary>
    Public MustInherit Class PanelGameForm(Of TForm As {PanelGameForm(Of TForm), New})
        Inherits GameForm(Of TForm)

        Protected ReadOnly lblStatus As New Label
        Protected Stage As Integer
        Protected Stages As Integer
        Private _started As Date

        Public Sub New()
            ClientSize = New Size(480, 640)
            BackColor = Color.White
            lblStatus.Dock = DockStyle.Top
            lblStatus.Height = 40
            lblStatus.Font = Imaging.AppState.BoldText12Font
            lblStatus.TextAlign = ContentAlignment.MiddleCenter
            Controls.Add(lblStatus)
        End Sub

        ''' <summary>
        ''' The panel fills the form below the status line.
        ''' </summary>
        Protected Sub Host(ByVal panel As Control)
            panel.Bounds = ClientRectangle
            panel.Dock = DockStyle.Fill
            Controls.Add(panel)
            panel.BringToFront()
        End Sub

        ''' <summary>
        ''' A result image: the art is missing, so each is a blank placeholder of its own.
        ''' </summary>
        Protected Shared Function BlankImage() As Image
            Return New Bitmap(128, 128)
        End Function

        Protected Sub StartRound(ByVal count As Integer)
            Stages = count
            Stage = 0
            _started = Now
            Imaging.AppState.RoundState.CorrectCount = 0
            Imaging.AppState.RoundState.QuestionCount = 0
            lblStatus.Text = ""
            NextStage()
        End Sub

        Protected MustOverride Sub ShowStage(ByVal stage As Integer)

        Private Sub NextStage()
            Stage += 1
            lblStatus.Text = (lblStatus.Text & "  Stage " & Stage & " of " & Stages).Trim()
            ShowStage(Stage)
        End Sub

        ''' <summary>
        ''' A checked answer: counted and marked, then the next stage, or the end after the last.
        ''' </summary>
        Protected Sub Mark(ByVal correct As Boolean)
            If correct Then Imaging.AppState.RoundState.CorrectCount += 1
            Imaging.AppState.RoundState.QuestionCount = Stage
            lblStatus.Text = If(correct, "Right!", "Wrong")
            If Stage < Stages Then
                NextStage()
            Else
                Finish()
            End If
        End Sub

        Protected Sub Finish()
            Imaging.AppState.RoundState.SecondsTaken = (Now - _started).TotalSeconds
            Imaging.AppState.RoundState.Completed = True
            Close()
        End Sub
    End Class

    ''' <summary>
    ''' Blocks: count the blocks in the room and type the number. The stages grow with the level up
    ''' to the tenth; the round asks as many as the level's target, ten in an exam.
    ''' </summary>
    Public Class frmBlocks
        Inherits PanelGameForm(Of frmBlocks)

        Private WithEvents Room As New BlocksPanel

        Private Sub frmBlocks_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Text = "Blocks"
            Host(Room)
            Room.SetImages(BlankImage(), BlankImage(), BlankImage())
            Room.ClearHistory()
            StartRound(If(Imaging.AppState.RoundState.BlocksTarget > 0, Imaging.AppState.RoundState.BlocksTarget, 10))
        End Sub

        Protected Overrides Sub ShowStage(ByVal stage As Integer)
            Room.Generate(Math.Min(stage, 10))
            Room.Invalidate()
        End Sub

        Private Sub Room_AnswerChecked(ByVal success As Boolean, ByVal impResult As Integer) Handles Room.AnswerChecked
            Mark(success)
        End Sub

        Private Sub frmBlocks_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            Room.DisableTimers()
        End Sub
    End Class

    ''' <summary>
    ''' Shape Maths: which tile of the grid completes the shape sum. Higher levels have wider grids
    ''' and longer sums.
    ''' </summary>
    Public Class frmShapeMaths
        Inherits PanelGameForm(Of frmShapeMaths)

        Private WithEvents Board As New MathShapesPanel

        Private Sub frmShapeMaths_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Text = "Shape Maths"
            Host(Board)
            Board.SetImages(BlankImage(), BlankImage(), New Bitmap(24, 24), New Bitmap(24, 24), New Bitmap(24, 24), BlankImage())
            Board.ClearHistory()
            StartRound(10)
        End Sub

        Protected Overrides Sub ShowStage(ByVal stage As Integer)
            Dim level As Integer = Imaging.AppState.RoundState.Level
            Board.SetButtons(3 + level \ 2, 3)
            Board.SetQuestion(Board.Generate(1 + (level + 1) \ 2))
        End Sub

        Private Sub Board_AnswerResult(ByVal bCorrect As Boolean, ByVal roomScoresValue As Integer) Handles Board.AnswerResult
            Mark(bCorrect)
        End Sub
    End Class

    ''' <summary>
    ''' Paper Puzzle: which flat net folds into the solid. Higher levels bring more solids and more
    ''' nets to choose from.
    ''' </summary>
    Public Class frmPaperPuzzle
        Inherits PanelGameForm(Of frmPaperPuzzle)

        Private WithEvents Puzzle As New PaperPuzzlePanel
        Private ReadOnly _random As New Random

        Private Sub frmPaperPuzzle_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Text = "Paper Puzzle"
            Host(Puzzle)
            Puzzle.SetImages(BlankImage(), BlankImage())
            StartRound(10)
        End Sub

        Protected Overrides Sub ShowStage(ByVal stage As Integer)
            Dim level As Integer = Imaging.AppState.RoundState.Level
            Dim figure As Integer = _random.Next(Math.Min(level, PaperPuzzlePanel.FIGURE_MAX) + 1)
            Puzzle.SetSolution(Puzzle.Generate(figure, Math.Min(level + 1, PaperPuzzlePanel.MAX_BUTTONS), level <= 2))
        End Sub

        Private Sub Puzzle_OnResultButtonClick(ByVal bOldAnswer As Boolean, ByVal nScores As Integer) Handles Puzzle.OnResultButtonClick
            Mark(bOldAnswer)
        End Sub

        Private Sub frmPaperPuzzle_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            Puzzle.DisableTimers()
        End Sub
    End Class

    ''' <summary>
    ''' Class Register: remember the words on the register, then type them. Ready (the soft key)
    ''' ends the stage early; the score is the words typed right out of those shown.
    ''' </summary>
    Public Class frmClassRegister
        Inherits PanelGameForm(Of frmClassRegister)

        ''' <summary>
        ''' The word list, shipped in the program's folder: one word per line in capitals.
        ''' </summary>
        Public Const WordListFile As String = "WordList.txt"

        Private WithEvents Register As New WordMemoryPanel
        Private WithEvents mnuReady As New MenuItem("Ready")

        Public Sub New()
            Menu = New MainMenu(New MenuItem() {mnuReady})
        End Sub

        Private Sub frmClassRegister_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Text = "Class Register"
            Host(Register)
            Register.SetImages(BlankImage(), BlankImage(), BlankImage(), BlankImage())
            Register.LoadWordsFromFile(IO.Path.Combine(Imaging.AppState.AppFolder, WordListFile))
            StartRound(1)
        End Sub

        Protected Overrides Sub ShowStage(ByVal stage As Integer)
            GameCommon.gameover = False
            Register.StartGame(Imaging.AppState.RoundState.Level)
        End Sub

        Private Sub mnuReady_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReady.Click
            Register.UserIsReady()
        End Sub

        ''' <summary>
        ''' The time left in the stage, as the panel counts it.
        ''' </summary>
        Friend Sub Draw_StandardGameInfo()
            lblStatus.Text = "Time left: " & GameCommon.timeLeft & " s"
        End Sub

        Private Sub Register_NextRound(ByVal nCorrectCount As Integer, ByVal nTotalCount As Integer) Handles Register.NextRound
            Imaging.AppState.RoundState.CorrectCount = nCorrectCount
            Imaging.AppState.RoundState.QuestionCount = nTotalCount
            Finish()
        End Sub

        Private Sub frmClassRegister_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            Register.PrepareToClose()
        End Sub
    End Class
End Namespace
