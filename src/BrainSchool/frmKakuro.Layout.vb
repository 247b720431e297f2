Namespace BrainSchool
Partial Public Class frmKakuro

    ''' <summary>
    ''' A clue cell's totals: the sum of the white run to its right and of the run below it; 0 where
    ''' there is none.
    ''' </summary>
    Public Structure Tot
        Public Across As Integer
        Public Down As Integer
    End Structure

    Private keypadImage As Image
    Private _undo As New System.Collections.Generic.List(Of Und)
    Private _started As Date
    Private _seed As Integer

#Region " The form "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        picKakuroGrid = New PictureBox
        picNewKeypad = New PictureBox
        timRandom = New Timer
        timRandom.Interval = 1000
        picKakuroGrid.Location = New Point(0, 0)
        picNewKeypad.Location = New Point(3, 3)
        picNewKeypad.Visible = False
        ClientSize = New Size(480, 640)
        BackColor = Color.White
        Text = "Kakuro"
        Controls.Add(picNewKeypad)
        Controls.Add(picKakuroGrid)
    End Sub

    ''' <summary>
    ''' The arrays, pens and brushes, the flags and the layout, then a puzzle at the level that the
    ''' main window passes in.
    ''' </summary>
    Private Sub frmKakuro_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        SizeBoard()
        shade5Brush = New SolidBrush(Color.White) : whiteBrush = New SolidBrush(Color.White) : shade2Brush = New SolidBrush(Color.White)
        shade4Pen = New Pen(Color.Black) : shade3Pen = New Pen(Color.Black) : shade2Pen = New Pen(Color.Black) : shade1Pen = New Pen(Color.Black)
        noteBrush = New SolidBrush(Color.LightSteelBlue)
        m_Brush = noteBrush
        selectionPen = New Pen(Color.Red)
        resourceAssembly = Reflection.Assembly.GetExecutingAssembly()
        gameFlags = New ProgramFlags With {.KeypadIsDraggable = True, .KeypadIsSticky = True, .AutohideKeypad = True}
        screenShape = New Orient
        m_Orientation = screenShape
        AddHandler LocationChanged, AddressOf frmKakuro_LocationChanged
        SetLayout()
        Randomize()
        timRandom_Tick(Nothing, EventArgs.Empty)
        LoadPuzzle()
        _started = Now
        RefreshKeypad()
    End Sub

    Private Sub frmKakuro_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If screenShape Is Nothing Then Exit Sub
        SetLayout()
        RefreshKeypad()
    End Sub

    ''' <summary>
    ''' The layout from the window's size, as frmSuDoku takes it; the cell size, buffers and images
    ''' follow. The sheets are missing art: blank pictures stand in until they are cut.
    ''' </summary>
    Private Sub SetLayout()
        screenShape.QVGA = ClientSize.Width < 480
        screenShape.Square = screenShape.QVGA And ClientSize.Height < 300
        gridCellSize = If(screenShape.Square, 18, If(screenShape.QVGA, 26, 53))
        m_Staffhight = gridCellSize
        Dim side As Integer = 9 * gridCellSize + 4
        Dim keypad As Integer = If(screenShape.Square, 54, If(screenShape.QVGA, 80, 160))
        picKakuroGrid.Size = New Size(side, side)
        picNewKeypad.Size = New Size(keypad, keypad)
        gridBuffer = New Bitmap(side, side)
        gridGraphics = Graphics.FromImage(gridBuffer)
        m_Graphics = gridGraphics
        gridBackground = New Bitmap(side, side)
        Using background As Graphics = Graphics.FromImage(gridBackground)
            background.Clear(Color.White)
        End Using
        keypadImage = New Bitmap(keypad, keypad)
        keypadGraphics = Graphics.FromImage(keypadImage)
        candidateCentre = New Bitmap(keypad \ 4, keypad \ 4)
        modeMark = New Bitmap(keypad \ 4, keypad \ 4)
        Dim digit As Integer = If(screenShape.Square, 17, If(screenShape.QVGA, 25, 51))
        digitImages = New Image(9, 6) {}
        keypadDigitImages = New Image(9, 6) {}
        For number As Integer = 1 To 9
            For shade As Integer = 0 To 6
                digitImages(number, shade) = New Bitmap(digit, digit)
                keypadDigitImages(number, shade) = New Bitmap(digit, digit)
            Next
        Next
        blueMarks = New Bitmap(116, 12)
        LoadBackgroundImages("")
        LoadNumberImages("")
        m_NotesGraphics = blueMarks
        ClearAttributes = transparentKey
    End Sub

    ''' <summary>
    ''' The sheets are cut only for a registered copy, the program's own gate.
    ''' </summary>
    Private Function qoyNIqoym5() As Boolean
        Return LYMDvtoCLYMDvtYahaX.DSwuDqoBDSwuDqTNX9i.tk
    End Function

    ''' <summary>
    ''' The pen's colour and four shades, each 17 darker per channel. Kakuro draws with pen 0, grey,
    ''' and pen 10, blue: the colours of frmSuDoku's pens of those numbers.
    ''' </summary>
    Private Sub SetPenColors(ByVal intPen As Integer)
        Dim shade As Color = If(intPen = 10, Color.FromArgb(0, 105, 255), Color.FromArgb(130, 130, 130))
        Dim darker = Function(c As Color) Color.FromArgb(Math.Max(c.R - 17, 0), Math.Max(c.G - 17, 0), Math.Max(c.B - 17, 0))
        shade1 = shade
        shade2 = darker(shade1)
        shade3 = darker(shade2)
        shade4 = darker(shade3)
        shade5 = darker(shade4)
    End Sub

    Private Sub picSuDokuGrid_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picKakuroGrid.MouseDown
        HandleGridClick(e.X, e.Y, False)
    End Sub

    ''' <summary>
    ''' Draws the transform and the puzzle for the next game.
    ''' </summary>
    Private Sub timRandom_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timRandom.Tick
        CountTickAndCollect()
        drawnTransform = CInt(1 + Rnd() * 4)
        _seed = CInt(Rnd() * SeedRange)
        patternText = KakuroPattern(Imaging.AppState.RoundState.Level, _seed)
    End Sub
#End Region

#Region " The puzzle "
    ''' <summary>
    ''' Sizes the board's arrays.
    ''' </summary>
    Private Sub SizeBoard()
        cellValues = New Integer(9, 9) {}
        blockedCells = New Byte(9, 9) {}
        solutionGrid = New Byte(9, 9) {}
        clueTotals = New Tot(9, 9) {}
        cellColours = New Byte(9, 9) {}
        candidateMarks = New Byte(9, 9, 9) {}
        m_Notes = candidateMarks
    End Sub

    ''' <summary>
    ''' A solved puzzle for the level, row by row: a white square of level + 3 cells a side below
    ''' and right of a blocked row and column, filled so that no run repeats a digit. The seed picks
    ''' the digits; blocked cells hold the pattern's blocked mark.
    ''' </summary>
    Private Function KakuroPattern(ByVal level As Integer, ByVal seed As Integer) As String
        Dim size As Integer = Math.Max(1, Math.Min(level, 5)) + 3
        Dim digits(size, size) As Integer
        FillRuns(digits, size, 1, New Random(seed))
        Dim blocked As String = StringDecoder.TextCodec.Decode("MAA=")
        Dim pattern As New System.Text.StringBuilder
        For row As Integer = 1 To 9
            For col As Integer = 1 To 9
                If row > 1 And col > 1 And row <= size + 1 And col <= size + 1 Then pattern.Append(digits(col - 1, row - 1)) Else pattern.Append(blocked)
            Next
        Next
        Return pattern.ToString()
    End Function

    ''' <summary>
    ''' Fills the square from cell number, row by row, with digits that its row and column do not
    ''' hold yet, trying them in random order and stepping back when none fits.
    ''' </summary>
    Private Shared Function FillRuns(ByVal digits(,) As Integer, ByVal size As Integer, ByVal cell As Integer, ByVal random As Random) As Boolean
        If cell > size * size Then Return True
        Dim col As Integer = (cell - 1) Mod size + 1, row As Integer = (cell - 1) \ size + 1
        For Each digit As Integer In Enumerable.Range(1, 9).OrderBy(Function(d) random.Next())
            If Enumerable.Range(1, size).All(Function(i) digits(i, row) <> digit And digits(col, i) <> digit) Then
                digits(col, row) = digit
                If FillRuns(digits, size, cell + 1, random) Then Return True
                digits(col, row) = 0
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The four transforms of the board, digits and flags together: a quarter turn, a mirror across,
    ''' a mirror on the diagonal and a mirror down.
    ''' </summary>
    Private Sub QuarterTurn(ByVal IsC As Boolean)
        Transform(Function(i, j) New Point(j, 10 - i))
    End Sub

    Private Sub MirrorAcross(ByVal IsC As Boolean)
        Transform(Function(i, j) New Point(10 - i, j))
    End Sub

    Private Sub MirrorDiagonal(ByVal IsC As Boolean)
        Transform(Function(i, j) New Point(j, i))
    End Sub

    Private Sub MirrorDown(ByVal IsC As Boolean)
        Transform(Function(i, j) New Point(i, 10 - j))
    End Sub

    ''' <summary>
    ''' Moves the value and flag of each cell (i, j) to the cell that target names.
    ''' </summary>
    Private Sub Transform(ByVal target As Func(Of Integer, Integer, Point))
        Dim values(9, 9) As Integer
        Dim flags(9, 9) As Byte
        For i As Integer = 1 To 9
            For j As Integer = 1 To 9
                Dim moved As Point = target(i, j)
                values(moved.X, moved.Y) = cellValues(i, j)
                flags(moved.X, moved.Y) = blockedCells(i, j)
            Next
        Next
        cellValues = values
        blockedCells = flags
    End Sub

    ''' <summary>
    ''' The clue totals: each blocked cell gets the sum of the solution's white run to its right
    ''' (Across) and below it (Down).
    ''' </summary>
    Private Sub ComputeClueTotals()
        For col As Integer = 1 To 9
            For row As Integer = 1 To 9
                clueTotals(col, row) = New Tot
                If blockedCells(col, row) = 1 Then
                    Dim i As Integer = col + 1
                    Do While i <= 9 AndAlso blockedCells(i, row) = 0
                        clueTotals(col, row).Across += solutionGrid(i, row)
                        i += 1
                    Loop
                    i = row + 1
                    Do While i <= 9 AndAlso blockedCells(col, i) = 0
                        clueTotals(col, row).Down += solutionGrid(col, i)
                        i += 1
                    Loop
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' A clue cell's help, in the caption: a tap in its upper right half tells the total across, in
    ''' its lower left half the total down, with the length of the run.
    ''' </summary>
    Private Sub ShowClueHelp(ByVal col As Integer, ByVal row As Integer, ByVal offsetX As Integer, ByVal offsetY As Integer)
        Dim across As Boolean = offsetX > offsetY
        Dim length As Integer = 0
        Do While If(across, col + length + 1, row + length + 1) <= 9 AndAlso If(across, blockedCells(col + length + 1, row), blockedCells(col, row + length + 1)) = 0
            length += 1
        Loop
        Text = If(across, clueTotals(col, row).Across, clueTotals(col, row).Down) & " in " & length & " cells " & If(across, "across", "down")
    End Sub

    ''' <summary>
    ''' Finished: every white cell holds the digit of the solution that LoadPuzzle kept. The time
    ''' goes to the main window when the form closes.
    ''' </summary>
    Private Sub CheckFinished()
        For col As Integer = 1 To 9
            For row As Integer = 1 To 9
                If blockedCells(col, row) = 0 And cellValues(col, row) <> solutionGrid(col, row) Then Exit Sub
            Next
        Next
        gameFlags.GameFinishedKakuroComplete = True
        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.WinSound)
        End If
        Imaging.AppState.RoundState.SecondsTaken = (Now - _started).TotalSeconds
        Imaging.AppState.RoundState.Completed = True
    End Sub
#End Region

#Region " Keypad and drawing "
    ''' <summary>
    ''' A keypad digit: into the chosen cell in the chosen colour, or, in candidate mode, a note
    ''' turned on or off.
    ''' </summary>
    Private Sub EnterDigit(ByVal number As Integer)
        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
        End If
        If gameFlags.EditCandidateMode = False Then
            RecordUndo("", StringDecoder.TextCodec.Decode("UwBUAEEATgBEAEEAUgBEAA=="))
            HideKeypad()
            cellValues(activeCol, activeRow) = number
            cellColours(activeCol, activeRow) = CByte(chosenColour)
            RedrawBoard()
            CheckFinished()
        Else
            RecordUndo("", StringDecoder.TextCodec.Decode("QwBBAE4ARABJAEQAQQBUAEUA"))
            candidateMarks(activeCol, activeRow, number) = CByte(If(candidateMarks(activeCol, activeRow, number) = 1, 0, 1))
            RedrawBoard()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the board as it was before a change: values and colours, or the notes.
    ''' </summary>
    Private Sub RecordUndo(ByVal transform As String, ByVal undoType As String)
        Dim snapshot As New Und With {.uType = undoType, .Transform = transform, .Cells = "", .Colors = "", .Work1 = ""}
        For col As Integer = 1 To 9
            For row As Integer = 1 To 9
                snapshot.Cells &= CStr(cellValues(col, row))
                snapshot.Colors &= CStr(cellColours(col, row))
                For note As Integer = 1 To 9
                    snapshot.Work1 &= CStr(candidateMarks(col, row, note))
                Next
            Next
        Next
        _undo.Add(snapshot)
    End Sub


    ''' <summary>
    ''' OK: the keypad closes and the board is redrawn.
    ''' </summary>
    Private Sub ConfirmCell()
        picNewKeypad.Visible = False
        RedrawBoard()
    End Sub

    Private Sub HideKeypad()
        If gameFlags.AutohideKeypad Then picNewKeypad.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the keypad, drawn for the chosen cell.
    ''' </summary>
    Private Sub ShowKeypad()
        PaintKeypad()
        PresentKeypad()
        picNewKeypad.Visible = True
        picNewKeypad.BringToFront()
        RedrawBoard()
    End Sub

    Private Sub RefreshKeypad()
        RedrawBoard()
        PaintKeypad()
        PresentKeypad()
    End Sub


    ''' <summary>
    ''' The board: its background, the cells and the frame of the chosen one.
    ''' </summary>
    Private Sub RedrawBoard()
        gridGraphics.DrawImage(gridBackground, 0, 0)
        DrawGridCells()
        If activeCol > 0 And activeRow > 0 Then DrawSelectionSquare()
        picKakuroGrid.Refresh()
    End Sub

    ''' <summary>
    ''' The keypad picture: the mark of the colour or mode, then the notes of the chosen cell in
    ''' candidate mode, or the nine digits in the chosen colour.
    ''' </summary>
    Private Sub PaintKeypad()
        keypadGraphics.Clear(Color.White)
        DrawSelectionMarker()
        If gameFlags.EditCandidateMode Then
            generateEditCellImage()
        Else
            Dim key As Integer = picNewKeypad.Width \ 4
            For number As Integer = 1 To 9
                keypadGraphics.DrawImage(keypadDigitImages(number, chosenColour), New Rectangle(((number - 1) Mod 3) * key + 2, ((number - 1) \ 3) * key + 2, key - 4, key - 4))
            Next
        End If
    End Sub

    Private Sub PresentKeypad()
        picNewKeypad.Image = keypadImage
        picNewKeypad.Refresh()
    End Sub

    ''' <summary>
    ''' A cell with no digit: a clue cell shows its totals, a white cell its notes.
    ''' </summary>
    Private Sub DrawEmptyCell(ByVal col As Integer, ByVal row As Integer)
        Dim left As Integer = (col - 1) * gridCellSize, top As Integer = (row - 1) * gridCellSize
        If blockedCells(col, row) = 1 Then
            gridGraphics.FillRectangle(Brushes.DimGray, left, top, gridCellSize, gridCellSize)
            If clueTotals(col, row).Across <> 0 Then gridGraphics.DrawString(CStr(clueTotals(col, row).Across), Font, Brushes.White, left + gridCellSize \ 2, top + 2)
            If clueTotals(col, row).Down <> 0 Then gridGraphics.DrawString(CStr(clueTotals(col, row).Down), Font, Brushes.White, left + 2, top + gridCellSize \ 2)
        Else
            gridGraphics.DrawRectangle(Pens.Gray, left, top, gridCellSize, gridCellSize)
            DrawNote(col, row)
        End If
    End Sub

    ''' <summary>
    ''' A white cell with a digit: its frame, under the digit.
    ''' </summary>
    Private Sub DrawDigitFrame(ByVal col As Integer, ByVal row As Integer)
        gridGraphics.DrawRectangle(Pens.Gray, (col - 1) * gridCellSize, (row - 1) * gridCellSize, gridCellSize, gridCellSize)
    End Sub
#End Region

End Class
End Namespace
