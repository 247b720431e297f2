Imports System.Drawing.Imaging

Namespace BrainSchool
Partial Public Class frmSuDoku
    Inherits System.Windows.Forms.Form

    Private WithEvents mnuNewGame As New MenuItem("New game")
    Private WithEvents mnuClearBoard As New MenuItem("Clear board")
    Private WithEvents mnuQuit As New MenuItem("Quit")

#Region " The form "
    ''' <summary>
    ''' The board, its colours, notes, givens and solution, the flags, the layout and the images:
    ''' each is one object that the form's parts reach under their own names.
    ''' </summary>
    Private Sub frmSuDoku_Start(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Text = "Sudoku"
        mnuVarious.Text = "Menu"
        mnuUndo.Text = "Undo"
        cellValues = New Integer(9, 9) {}
        elSuDokuGrid = cellValues : Game = cellValues
        cellColours = New Byte(9, 9) {}
        Marks = cellColours
        candidateMarks = New Byte(9, 9, 9) {}
        Note = candidateMarks : pencilMarks = candidateMarks
        solutionGrid = New Byte(9, 9) {}
        JustMark = solutionGrid
        givenCells = New Byte(9, 9) {}
        DonNum = givenCells
        mnColRowHighlight = New Byte(9, 9) {}
        digitImages = New Image(9, 6) {}
        SuDokuGridBitmap = digitImages
        keypadDigitImages = New Image(9, 6) {}
        KeypadImages = keypadDigitImages
        gameFlags = New ProgramFlags
        moFlags = gameFlags : flgProgram = gameFlags
        screenShape = New Orient
        moOrient = screenShape : CurOrient = screenShape : orientation = screenShape
        resourceAssembly = asmExecuting

        SetPenColors(0)
        gridBackBrush = New SolidBrush(Color.White)
        lightBrush = New SolidBrush(shade1)
        darkBrush = New SolidBrush(shade10)
        cellFillBrush = New SolidBrush(shade1)
        cellPen = New Pen(shade1)
        OthersBrush = New SolidBrush(Color.LightSteelBlue)
        brush = New SolidBrush(Color.Black)
        ActiveCellRectangleBorderPen = New Pen(Color.Red)
        InitComboBoxes()

        ClientSize = New Size(480, 640)
        OpenAtMainWindow(Me)
        blnFormLoaded = True
        SetLayout()
        timTime.Interval = 1000
        StartNewGame(Imaging.AppState.RoundState.Level)
        intSeconds = 0
        intMinutes = 0
        timTime.Enabled = True
        RefreshSuDokuApplication()
    End Sub

    Private Sub frmSuDoku_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If Not blnFormLoaded Then Exit Sub
        SetLayout()
        RefreshSuDokuApplication()
    End Sub

    ''' <summary>
    ''' The layout from the window's size: the large one at 480 pixels wide, QVGA below, and the
    ''' square QVGA when it is also short. The cell pitch, the grid and keypad sizes and the images
    ''' follow it.
    ''' </summary>
    Private Sub SetLayout()
        screenShape.QVGA = ClientSize.Width < 480
        screenShape.Square = screenShape.QVGA And ClientSize.Height < 300
        gridCellSize = If(screenShape.Square, 18, If(screenShape.QVGA, 26, 52))
        mnButtonWidth = gridCellSize
        cellSize = gridCellSize
        Dim side As Integer = 9 * gridCellSize + 10
        Dim keypad As Integer = If(screenShape.Square, 54, If(screenShape.QVGA, 80, 160))
        picSuDokuGrid.Bounds = New Rectangle(0, 0, side, side)
        picNewKeypad.Size = New Size(keypad, keypad)

        gridBuffer = New Bitmap(side, side)
        bmpBufferSuDokuGrid = gridBuffer
        OriginalSuDokuGridGraphics = Graphics.FromImage(gridBuffer)
        gfx = OriginalSuDokuGridGraphics
        gridBackground = Placeholder(side, side, Color.White)
        keypadPicture = New Bitmap(keypad, keypad)
        NewKeypadGraphics = Graphics.FromImage(keypadPicture)
        dgfx = NewKeypadGraphics
        keypadBase = Placeholder(keypad, keypad, Color.White)
        bmpBufferKeypad = Placeholder(keypad \ 4, keypad \ 4, Color.White)
        buttonimg = bmpBufferKeypad

        ' The sprite sheet is missing art: until it is cut, blank pictures of each size stand in.
        Dim digit As Integer = If(screenShape.Square, 17, If(screenShape.QVGA, 25, 51))
        Dim key As Integer = If(screenShape.QVGA, 17, 51)
        For number As Integer = 1 To 9
            For shade As Integer = 0 To 6
                digitImages(number, shade) = New Bitmap(digit, digit)
                keypadDigitImages(number, shade) = New Bitmap(key, key)
            Next
        Next
        Dim strip As Size = If(screenShape.Square, New Size(53, 5), If(screenShape.QVGA, New Size(71, 7), New Size(116, 12)))
        sliderImage = New Bitmap(strip.Width, strip.Height)
        sliderThumb = New Bitmap(strip.Width, strip.Height)
        transparentKey = New ImageAttributes()
        LoadSpriteSheet("")
        markImage = sliderImage : rep = sliderImage : BlueMark = sliderImage
        RedMark = sliderThumb
        ElementAttributes = transparentKey : _MainImageAdjust = transparentKey
    End Sub

    Private Shared Function Placeholder(ByVal width As Integer, ByVal height As Integer, ByVal fill As Color) As Image
        Dim blank As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(blank)
            g.Clear(fill)
        End Using
        Return blank
    End Function

    ''' <summary>
    ''' The sprite sheet is cut only for a registered copy, the program's own gate.
    ''' </summary>
    Private Function c636Gc63vI() As Boolean
        Return LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk
    End Function

    ''' <summary>
    ''' The device serial that a registration code would be made from: the program has none, so it
    ''' is empty and no code can be made from it.
    ''' </summary>
    Private Function StrBase1() As String
        Return ""
    End Function

    ''' <summary>
    ''' A game that closes before it is finished is aborted; its timers stop with it.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        timRandom.Enabled = False
        timTime.Enabled = False
        timCompletedGame.Enabled = False
        If Not Imaging.AppState.RoundState.Completed Then Imaging.AppState.RoundState.Aborted = True
        MyBase.OnFormClosed(e)
    End Sub

    Private Sub SetLevelCombo(ByVal level As String)
        strLevelCode = level
    End Sub

    Private Sub SetNoteCombo(ByVal note As String)
        strMode = note
    End Sub
#End Region

#Region " Events "
    Private Sub picSuDokuGrid_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSuDokuGrid.MouseDown
        activeRow = 0
        activeCol = 0
        MainMouseDown(e.X, e.Y, e.Button = MouseButtons.Right)
    End Sub

    ''' <summary>
    ''' Shows the keypad for the cell that the press chose, with the cell framed.
    ''' </summary>
    Private Sub picSuDokuGrid_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSuDokuGrid.MouseUp
        If Not RefreshSuDokuActiveCellLegal() Then Exit Sub
        RefreshSuDokuApplication()
        picNewKeypad.Visible = True
        picNewKeypad.BringToFront()
    End Sub

    Private Sub picNewKeypad_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picNewKeypad.MouseMove
        If moFlags.KeypadIsDraggable And e.Button = MouseButtons.Left Then
            If Math.Abs(e.X - mnNewKeypadMouseX) > 3 Or Math.Abs(e.Y - mnNewKeypadMouseY) > 3 Then
                picNewKeypad.Left += e.X - mnNewKeypadMouseX
                picNewKeypad.Top += e.Y - mnNewKeypadMouseY
                mbNewKeypadDrag = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The game's menu: a new game at the level, a clear board, or the end of the game.
    ''' </summary>
    Private Sub mnuVarious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVarious.Click
        Dim menu As New ContextMenu(New MenuItem() {mnuNewGame, mnuClearBoard, mnuQuit})
        menu.Show(Me, New Point(0, 0))
    End Sub

    Private Sub mnuNewGame_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewGame.Click
        NewGame()
    End Sub

    Private Sub mnuClearBoard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClearBoard.Click
        picNewKeypad.Visible = False
        ClearBoard(True)
    End Sub

    Private Sub mnuQuit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuQuit.Click
        Close()
    End Sub

    ''' <summary>
    ''' The game clock, shown in the caption.
    ''' </summary>
    Private Sub timTime_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timTime.Tick
        intSeconds += 1
        If intSeconds = 60 Then
            intSeconds = 0
            intMinutes += 1
        End If
        strTime = intMinutes & ":" & intSeconds.ToString("00")
        Text = "Sudoku " & strTime
    End Sub

    ''' <summary>
    ''' A finished game stays on the screen for two seconds; then its time goes to the main window.
    ''' </summary>
    Private Sub timCompletedGame_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timCompletedGame.Tick
        timTime.Enabled = False
        intCompletedStep += 1
        If intCompletedStep < 8 Then Exit Sub
        timCompletedGame.Enabled = False
        Imaging.AppState.RoundState.SecondsTaken = intMinutes * 60 + intSeconds
        Imaging.AppState.RoundState.Completed = True
        Close()
    End Sub
#End Region

#Region " Keypad and drawing "
    Private Sub KeypadNumberClicked(ByVal number As Integer)
        chosenColour = mnNewKeypadClicked
        EnterDigit(number)
    End Sub

    Private Sub ClickClearLeft()
        EraseCell()
    End Sub

    Private Sub ClickClearCenter()
        ConfirmCell()
    End Sub


    Private Sub DrawKeyPad()
        RepaintKeypad()
    End Sub



    ''' <summary>
    ''' Marks the chosen colour key red and, in candidate mode, the mode key blue.
    ''' </summary>
    Private Sub MarkKeypadKeys()
        Dim key As Integer = picNewKeypad.Width \ 4
        If mnNewKeypadClicked > 0 Then DrawMark(mnNewKeypadClicked, keypadGraphics, key * 3 + 2, (mnNewKeypadClicked - 1) * key \ 2 + 2, "Red")
        If moFlags.EditCandidateMode Then DrawMark(7, keypadGraphics, key * 3 + 2, key * 3 + 2, "Blue")
    End Sub

    ''' <summary>
    ''' Redraws the grid, its digits and notes, the frame of the chosen cell and the keypad.
    ''' </summary>
    Private Sub RefreshSuDokuApplication()
        DrawNewGrid()
        RefreshSuDokuGridAfterFindCandidates()
        RefreshSuDokuActiveCell()
        RepaintKeypad()
        picSuDokuGrid.Refresh()
    End Sub



    Private Sub ActualSuDokuGridFromBackupSuDokuGrid()
        DrawNewGrid()
        RefreshSuDokuGridAfterFindCandidates()
    End Sub

    Private Sub OriginalCandidatesFromSuDokuGrid()
        moFlags.EditCandidateMode = False
        RepaintKeypad()
    End Sub

    Private Function RefreshSuDokuActiveCellLegal() As Boolean
        Return activeRow > 0 And activeCol > 0
    End Function

    Private Sub EmptyFindCandidate(ByVal col As Integer, ByVal row As Integer)
        DrawPencilMarks(col, row)
    End Sub

    ''' <summary>
    ''' A digit is drawn in the colour it was written in; givens in the first.
    ''' </summary>
    Private Sub HighlightSudokuGridCell(ByVal col As Integer, ByVal row As Integer)
        mnColRowHighlight(col, row) = cellColours(col, row)
    End Sub

    ''' <summary>
    ''' A thin frame round every cell and a thick one round every 3x3 box.
    ''' </summary>
    Private Sub DrawGridLines()
        Dim w As Integer = gridCellSize
        For i As Integer = 1 To 9
            For j As Integer = 1 To 9
                gridGraphics.DrawRectangle(penThinLine, (i - 1) * w + BoxGapOffset(i), (j - 1) * w + BoxGapOffset(j), w, w)
            Next
        Next
        For i As Integer = 1 To 7 Step 3
            For j As Integer = 1 To 7 Step 3
                gridGraphics.DrawRectangle(penThickLine, (i - 1) * w + BoxGapOffset(i), (j - 1) * w + BoxGapOffset(j), 3 * w, 3 * w)
            Next
        Next
    End Sub


#End Region

#Region " The puzzle "
    ''' <summary>
    ''' A new game at the level of the last one.
    ''' </summary>
    Private Sub RestartAtLevel()
        picNewKeypad.Visible = False
        StartNewGame(gameFlags.LevelSelected)
    End Sub

    ''' <summary>
    ''' The solved grid of puzzle index (1 to 50) at a level: 81 digits in the order InterpretProblem
    ''' reads, the first index fastest. Rows are swapped within their bands and the bands among
    ''' themselves, columns likewise, and the digits relabelled, from the pattern whose row x holds
    ''' (3x + x \ 3 + y) Mod 9 at column y.
    ''' </summary>
    Private Function GetGridString(ByVal index As Integer, ByVal level As Integer) As String
        Dim random As New Random(index * 10 + level)
        Dim digits() As Integer = Enumerable.Range(1, 9).OrderBy(Function(d) random.Next()).ToArray()
        Dim across() As Integer = ShuffledLines(random)
        Dim down() As Integer = ShuffledLines(random)
        Dim grid As New System.Text.StringBuilder
        For y As Integer = 0 To 8
            For x As Integer = 0 To 8
                grid.Append(digits((across(x) * 3 + across(x) \ 3 + down(y)) Mod 9))
            Next
        Next
        Return grid.ToString()
    End Function

    Private Shared Function ShuffledLines(ByVal random As Random) As Integer()
        Dim lines As New System.Collections.Generic.List(Of Integer)
        For Each band As Integer In Enumerable.Range(0, 3).OrderBy(Function(b) random.Next())
            lines.AddRange(Enumerable.Range(band * 3, 3).OrderBy(Function(l) random.Next()))
        Next
        Return lines.ToArray()
    End Function

    ''' <summary>
    ''' The same grid with "-" in each cell the player fills: 45 givens at level 1, five fewer at
    ''' each level above.
    ''' </summary>
    Private Function GetProblemString(ByVal index As Integer, ByVal level As Integer) As String
        Dim problem() As Char = GetGridString(index, level).ToCharArray()
        Dim random As New Random(index * 10 + level + 500)
        For Each cell As Integer In Enumerable.Range(0, 81).OrderBy(Function(c) random.Next()).Take(81 - (50 - 5 * level))
            problem(cell) = "-"c
        Next
        Return New String(problem)
    End Function

    ''' <summary>
    ''' Generates: the full grid of the chosen puzzle goes onto the board.
    ''' </summary>
    Private Sub GeneratePuzzle()
        PickDrawnPuzzle()
        For a As Integer = 0 To 80
            cellValues(a Mod 9 + 1, a \ 9 + 1) = CInt(Mid(fullGridText, a + 1, 1))
        Next
    End Sub

    ''' <summary>
    ''' Solves: the board read back from its text is the solution, kept as the original.
    ''' </summary>
    Private Sub SolvePuzzle()
        DigestGridContents()
        For r As Integer = 1 To 9
            For c As Integer = 1 To 9
                solutionGrid(r, c) = CByte(cellValues(r, c))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Masks: only the level's givens stay; then the two drawn digits trade places and the board is
    ''' mirrored as the drawn transform says (2 across, 3 down, 4 both).
    ''' </summary>
    Private Sub MaskPuzzle()
        InterpretProblem()
        For r As Integer = 1 To 9
            For c As Integer = 1 To 9
                If cellValues(r, c) = swapDigitA Then cellValues(r, c) = swapDigitB Else If cellValues(r, c) = swapDigitB Then cellValues(r, c) = swapDigitA
                If solutionGrid(r, c) = swapDigitA Then solutionGrid(r, c) = CByte(swapDigitB) Else If solutionGrid(r, c) = swapDigitB Then solutionGrid(r, c) = CByte(swapDigitA)
            Next
        Next
        If drawnTransform = 2 Or drawnTransform = 4 Then MirrorRows(True)
        If drawnTransform = 3 Or drawnTransform = 4 Then MirrorColumns(True)
    End Sub

    ''' <summary>
    ''' Each line across (the second index held) holds 1 to 9 once. With markErrors the cells of a
    ''' line that does not are coloured red.
    ''' </summary>
    Private Function IsRowOk(ByVal markErrors As Boolean) As Boolean
        Return LinesOk(markErrors, Function(line, i) New Point(i, line))
    End Function

    Private Function IsColumnOk(ByVal markErrors As Boolean) As Boolean
        Return LinesOk(markErrors, Function(line, i) New Point(line, i))
    End Function

    Private Function IsDigmaBlockOk(ByVal markErrors As Boolean) As Boolean
        Return LinesOk(markErrors, Function(box, i) New Point(((box - 1) Mod 3) * 3 + (i - 1) Mod 3 + 1, ((box - 1) \ 3) * 3 + (i - 1) \ 3 + 1))
    End Function

    ''' <summary>
    ''' Whether each of the nine groups that cell(group, i) names, i from 1 to 9, holds 1 to 9 once.
    ''' </summary>
    Private Function LinesOk(ByVal markErrors As Boolean, ByVal cell As Func(Of Integer, Integer, Point)) As Boolean
        Dim allOk As Boolean = True
        For group As Integer = 1 To 9
            Dim seen As New System.Collections.Generic.List(Of Integer)
            For i As Integer = 1 To 9
                Dim at As Point = cell(group, i)
                If cellValues(at.X, at.Y) >= 1 And cellValues(at.X, at.Y) <= 9 And Not seen.Contains(cellValues(at.X, at.Y)) Then seen.Add(cellValues(at.X, at.Y))
            Next
            If seen.Count < 9 Then
                allOk = False
                If markErrors Then
                    For i As Integer = 1 To 9
                        cellColours(cell(group, i).X, cell(group, i).Y) = 2
                    Next
                End If
            End If
        Next
        Return allOk
    End Function


    Private Sub GiveCongrats()
        intCompletedStep = 0
        FinishGame()
    End Sub
#End Region

End Class
End Namespace
