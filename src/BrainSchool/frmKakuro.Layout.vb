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
        picSuDokuGrid = New PictureBox
        picNewKeypad = New PictureBox
        timRandom = New Timer
        timRandom.Interval = 1000
        picSuDokuGrid.Location = New Point(0, 0)
        picNewKeypad.Location = New Point(3, 3)
        picNewKeypad.Visible = False
        ClientSize = New Size(480, 640)
        BackColor = Color.White
        Text = "Kakuro"
        Controls.Add(picNewKeypad)
        Controls.Add(picSuDokuGrid)
    End Sub

    ''' <summary>
    ''' The arrays, pens and brushes, the flags and the layout, then a puzzle at the level that the
    ''' main window passes in.
    ''' </summary>
    Private Sub frmKakuro_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        VLENmVLEA3()
        r0iO0r0igG = New SolidBrush(Color.White) : WSbOaWSbPB = New SolidBrush(Color.White) : ocvO9ocvbh = New SolidBrush(Color.White)
        q9wPlq9wXG = New Pen(Color.Black) : NtpPmNtpDI = New Pen(Color.Black) : yNRPnyNRBa = New Pen(Color.Black) : r2SPor2SMu = New Pen(Color.Black)
        Of1OfOf1wB = New SolidBrush(Color.LightSteelBlue)
        m_Brush = Of1OfOf1wB
        E7NPiE7NhK = New Pen(Color.Red)
        cr9Ogcr9Ov = Reflection.Assembly.GetExecutingAssembly()
        RN3QxRN36n = New ProgramFlags With {.KeypadIsDraggable = True, .KeypadIsSticky = True, .AutohideKeypad = True}
        ViBQyViBCP = New Orient
        m_Orientation = ViBQyViBCP
        AddHandler LocationChanged, AddressOf frmSudoku_LocationChanged
        SetLayout()
        Randomize()
        timRandom_Tick(Nothing, EventArgs.Empty)
        LoadPuzzle()
        _started = Now
        jaRMqjaRbZ()
    End Sub

    Private Sub frmKakuro_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If ViBQyViBCP Is Nothing Then Exit Sub
        SetLayout()
        jaRMqjaRbZ()
    End Sub

    ''' <summary>
    ''' The layout from the window's size, as frmSuDoku takes it; the cell size, buffers and images
    ''' follow. The sheets are missing art: blank pictures stand in until they are cut.
    ''' </summary>
    Private Sub SetLayout()
        ViBQyViBCP.QVGA = ClientSize.Width < 480
        ViBQyViBCP.Square = ViBQyViBCP.QVGA And ClientSize.Height < 300
        j7MQUj7MFe = If(ViBQyViBCP.Square, 18, If(ViBQyViBCP.QVGA, 26, 53))
        m_Staffhight = j7MQUj7MFe
        Dim side As Integer = 9 * j7MQUj7MFe + 4
        Dim keypad As Integer = If(ViBQyViBCP.Square, 54, If(ViBQyViBCP.QVGA, 80, 160))
        picSuDokuGrid.Size = New Size(side, side)
        picNewKeypad.Size = New Size(keypad, keypad)
        dm9QMdm9PI = New Bitmap(side, side)
        xPHQLxPHoD = Graphics.FromImage(dm9QMdm9PI)
        m_Graphics = xPHQLxPHoD
        VmNQJVmNUf = New Bitmap(side, side)
        Using background As Graphics = Graphics.FromImage(VmNQJVmNUf)
            background.Clear(Color.White)
        End Using
        keypadImage = New Bitmap(keypad, keypad)
        hlvOshlvWV = Graphics.FromImage(keypadImage)
        NxdOjNxdpg = New Bitmap(keypad \ 4, keypad \ 4)
        KirO7KirD9 = New Bitmap(keypad \ 4, keypad \ 4)
        Dim digit As Integer = If(ViBQyViBCP.Square, 17, If(ViBQyViBCP.QVGA, 25, 51))
        UuBPCUuBPY = New Image(9, 6) {}
        EKkOvEKkNH = New Image(9, 6) {}
        For number As Integer = 1 To 9
            For shade As Integer = 0 To 6
                UuBPCUuBPY(number, shade) = New Bitmap(digit, digit)
                EKkOvEKkNH(number, shade) = New Bitmap(digit, digit)
            Next
        Next
        vipOwvipuf = New Bitmap(116, 12)
        LoadBackgroundImages("")
        LoadNumberImages("")
        m_NotesGraphics = vipOwvipuf
        ClearAttributes = ex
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
        h8gPth8g83 = shade
        F2ePvF2eao = darker(h8gPth8g83)
        rjJPwrjJBX = darker(F2ePvF2eao)
        x7SPxx7Smn = darker(rjJPwrjJBX)
        NMDQANMDhf = darker(x7SPxx7Smn)
    End Sub

    Private Sub picSuDokuGrid_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSuDokuGrid.MouseDown
        HandleGridClick(e.X, e.Y, False)
    End Sub

    ''' <summary>
    ''' Draws the transform and the puzzle for the next game.
    ''' </summary>
    Private Sub timRandom_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timRandom.Tick
        CountTickAndCollect()
        h8tP7h8tgv = CInt(1 + Rnd() * 4)
        _seed = CInt(Rnd() * DY2Q7DY2Uf)
        lj5Qtlj5lL = KakuroPattern(Imaging.AppState.LayoutInfo.Level, _seed)
    End Sub
#End Region

#Region " The puzzle "
    ''' <summary>
    ''' Sizes the board's arrays.
    ''' </summary>
    Private Sub VLENmVLEA3()
        Jb0PFJb0Au = New Integer(9, 9) {}
        OIPPGOIPOV = New Byte(9, 9) {}
        lkEPElkELH = New Byte(9, 9) {}
        voROUvoRYH = New Tot(9, 9) {}
        wVGPBwVGSJ = New Byte(9, 9) {}
        mrNPDmrNBA = New Byte(9, 9, 9) {}
        m_Notes = mrNPDmrNBA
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
    Private Sub TBsN6TBsKu(ByVal IsC As Boolean)
        Transform(Function(i, j) New Point(j, 10 - i))
    End Sub

    Private Sub DQgN4DQgpL(ByVal IsC As Boolean)
        Transform(Function(i, j) New Point(10 - i, j))
    End Sub

    Private Sub g1IN5g1Iau(ByVal IsC As Boolean)
        Transform(Function(i, j) New Point(j, i))
    End Sub

    Private Sub hLoN3hLoir(ByVal IsC As Boolean)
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
                values(moved.X, moved.Y) = Jb0PFJb0Au(i, j)
                flags(moved.X, moved.Y) = OIPPGOIPOV(i, j)
            Next
        Next
        Jb0PFJb0Au = values
        OIPPGOIPOV = flags
    End Sub

    ''' <summary>
    ''' The clue totals: each blocked cell gets the sum of the solution's white run to its right
    ''' (Across) and below it (Down).
    ''' </summary>
    Private Sub dhBN1dhBAI()
        For col As Integer = 1 To 9
            For row As Integer = 1 To 9
                voROUvoRYH(col, row) = New Tot
                If OIPPGOIPOV(col, row) = 1 Then
                    Dim i As Integer = col + 1
                    Do While i <= 9 AndAlso OIPPGOIPOV(i, row) = 0
                        voROUvoRYH(col, row).Across += lkEPElkELH(i, row)
                        i += 1
                    Loop
                    i = row + 1
                    Do While i <= 9 AndAlso OIPPGOIPOV(col, i) = 0
                        voROUvoRYH(col, row).Down += lkEPElkELH(col, i)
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
    Private Sub dUfNldUf6K(ByVal col As Integer, ByVal row As Integer, ByVal offsetX As Integer, ByVal offsetY As Integer)
        Dim across As Boolean = offsetX > offsetY
        Dim length As Integer = 0
        Do While If(across, col + length + 1, row + length + 1) <= 9 AndAlso If(across, OIPPGOIPOV(col + length + 1, row), OIPPGOIPOV(col, row + length + 1)) = 0
            length += 1
        Loop
        Text = If(across, voROUvoRYH(col, row).Across, voROUvoRYH(col, row).Down) & " in " & length & " cells " & If(across, "across", "down")
    End Sub

    ''' <summary>
    ''' Finished: every white cell holds the digit of the solution that LoadPuzzle kept. The time
    ''' goes to the main window when the form closes.
    ''' </summary>
    Private Sub CheckFinished()
        For col As Integer = 1 To 9
            For row As Integer = 1 To 9
                If OIPPGOIPOV(col, row) = 0 And Jb0PFJb0Au(col, row) <> lkEPElkELH(col, row) Then Exit Sub
            Next
        Next
        RN3QxRN36n.GameFinishedKakuroComplete = True
        If Imaging.AppState.CurrentRecord.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.WinSound)
        End If
        Imaging.AppState.LayoutInfo.SecondsTaken = (Now - _started).TotalSeconds
        Imaging.AppState.LayoutInfo.Completed = True
    End Sub
#End Region

#Region " Keypad and drawing "
    ''' <summary>
    ''' A keypad digit: into the chosen cell in the chosen colour, or, in candidate mode, a note
    ''' turned on or off.
    ''' </summary>
    Private Sub MN2MkMN20N(ByVal number As Integer)
        If Imaging.AppState.CurrentRecord.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
        End If
        If RN3QxRN36n.EditCandidateMode = False Then
            AG5MuAG5kV("", StringDecoder.TextCodec.Decode("UwBUAEEATgBEAEEAUgBEAA=="))
            fn()
            Jb0PFJb0Au(jDdOyjDdXP, LeZOzLeZ3K) = number
            wVGPBwVGSJ(jDdOyjDdXP, LeZOzLeZ3K) = CByte(fb)
            lQPM6lQPWG()
            CheckFinished()
        Else
            AG5MuAG5kV("", StringDecoder.TextCodec.Decode("QwBBAE4ARABJAEQAQQBUAEUA"))
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, number) = CByte(If(mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, number) = 1, 0, 1))
            lQPM6lQPWG()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the board as it was before a change: values and colours, or the notes.
    ''' </summary>
    Private Sub AG5MuAG5kV(ByVal transform As String, ByVal undoType As String)
        Dim snapshot As New Und With {.uType = undoType, .Transform = transform, .Cells = "", .Colors = "", .Work1 = ""}
        For col As Integer = 1 To 9
            For row As Integer = 1 To 9
                snapshot.Cells &= CStr(Jb0PFJb0Au(col, row))
                snapshot.Colors &= CStr(wVGPBwVGSJ(col, row))
                For note As Integer = 1 To 9
                    snapshot.Work1 &= CStr(mrNPDmrNBA(col, row, note))
                Next
            Next
        Next
        _undo.Add(snapshot)
    End Sub

    Private Sub ga()
        ClearSelectedCell()
    End Sub

    ''' <summary>
    ''' OK: the keypad closes and the board is redrawn.
    ''' </summary>
    Private Sub qGuMnqGuXr()
        picNewKeypad.Visible = False
        lQPM6lQPWG()
    End Sub

    Private Sub fn()
        If RN3QxRN36n.AutohideKeypad Then picNewKeypad.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the keypad, drawn for the chosen cell.
    ''' </summary>
    Private Sub Ox8NKOx8Kk()
        fq()
        e7CMpe7CJv()
        picNewKeypad.Visible = True
        picNewKeypad.BringToFront()
        lQPM6lQPWG()
    End Sub

    Private Sub jaRMqjaRbZ()
        lQPM6lQPWG()
        fq()
        e7CMpe7CJv()
    End Sub

    Private Sub fw()
        jaRMqjaRbZ()
    End Sub

    ''' <summary>
    ''' The board: its background, the cells and the frame of the chosen one.
    ''' </summary>
    Private Sub lQPM6lQPWG()
        xPHQLxPHoD.DrawImage(VmNQJVmNUf, 0, 0)
        DrawGridCells()
        If jDdOyjDdXP > 0 And LeZOzLeZ3K > 0 Then DrawSelectionSquare()
        picSuDokuGrid.Refresh()
    End Sub

    ''' <summary>
    ''' The keypad picture: the mark of the colour or mode, then the notes of the chosen cell in
    ''' candidate mode, or the nine digits in the chosen colour.
    ''' </summary>
    Private Sub fq()
        hlvOshlvWV.Clear(Color.White)
        DrawSelectionMarker()
        If RN3QxRN36n.EditCandidateMode Then
            generateEditCellImage()
        Else
            Dim key As Integer = picNewKeypad.Width \ 4
            For number As Integer = 1 To 9
                hlvOshlvWV.DrawImage(EKkOvEKkNH(number, fb), New Rectangle(((number - 1) Mod 3) * key + 2, ((number - 1) \ 3) * key + 2, key - 4, key - 4))
            Next
        End If
    End Sub

    Private Sub e7CMpe7CJv()
        picNewKeypad.Image = keypadImage
        picNewKeypad.Refresh()
    End Sub

    ''' <summary>
    ''' A cell with no digit: a clue cell shows its totals, a white cell its notes.
    ''' </summary>
    Private Sub keYMxkeYib(ByVal col As Integer, ByVal row As Integer)
        Dim left As Integer = (col - 1) * j7MQUj7MFe, top As Integer = (row - 1) * j7MQUj7MFe
        If OIPPGOIPOV(col, row) = 1 Then
            xPHQLxPHoD.FillRectangle(Brushes.DimGray, left, top, j7MQUj7MFe, j7MQUj7MFe)
            If voROUvoRYH(col, row).Across <> 0 Then xPHQLxPHoD.DrawString(CStr(voROUvoRYH(col, row).Across), Font, Brushes.White, left + j7MQUj7MFe \ 2, top + 2)
            If voROUvoRYH(col, row).Down <> 0 Then xPHQLxPHoD.DrawString(CStr(voROUvoRYH(col, row).Down), Font, Brushes.White, left + 2, top + j7MQUj7MFe \ 2)
        Else
            xPHQLxPHoD.DrawRectangle(Pens.Gray, left, top, j7MQUj7MFe, j7MQUj7MFe)
            DrawNote(col, row)
        End If
    End Sub

    ''' <summary>
    ''' A white cell with a digit: its frame, under the digit.
    ''' </summary>
    Private Sub byBMibyBKL(ByVal col As Integer, ByVal row As Integer)
        xPHQLxPHoD.DrawRectangle(Pens.Gray, (col - 1) * j7MQUj7MFe, (row - 1) * j7MQUj7MFe, j7MQUj7MFe, j7MQUj7MFe)
    End Sub
#End Region

End Class
End Namespace
