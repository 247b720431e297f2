' Handles the SuDoku board for the form: it builds the pen palette, maps screen taps to cells and
' places the keypad, loads puzzle strings, and checks whether the grid is complete. Cell state
' lives in 1-based 9x9 arrays indexed (r, c), where r follows the horizontal position and c the
' vertical one. A timer keeps drawing random puzzle and digit values, and PickDrawnPuzzle copies
' the drawn puzzle into puzzleIndex, so it must run before InterpretProblem for the new index to
' be loaded. IsFinished runs the sum test in IsSolved first, and only then the stricter block,
' column and row checks.
Namespace BrainSchool
Partial Public Class frmSuDoku
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flipped by every timer tick; new random values are drawn only on ticks that find it False.
    ''' </summary>
    Private drawOnNextTick As Boolean
    ''' <summary>
    ''' Block number 1 to 9 of the last selected cell, counted across the blocks and then down, as
    ''' MainMouseDown assigns it.
    ''' </summary>
    Private selectedBox As Integer
    ''' <summary>
    ''' While True, the timer draws nothing and drawOnNextTick keeps its state.
    ''' </summary>
    Private undoInProgress As Boolean
    Private gridBackBrush As SolidBrush
    Private columnTotal As Integer
    Private rowTotal As Integer
    ''' <summary>
    ''' Puzzle number passed with the selected level to GetProblemString and GetGridString.
    ''' </summary>
    Private puzzleIndex As Integer
    ''' <summary>
    ''' Cell chosen by the last tap that hit a non-given cell; a miss or a given cell leaves it
    ''' unchanged.
    ''' </summary>
    Private activeRow As Integer
    Private activeCol As Integer
    Private cellColours(,) As Byte
    Private candidateMarks(,,) As Byte
    ''' <summary>
    ''' Compared against nothing in this file; CopyProblemToString shows it beside cellValues.
    ''' </summary>
    Private solutionGrid(,) As Byte
    ''' <summary>
    ''' Digit entered in each cell, where 0 means empty; IsSolved and IsUnSolved read it.
    ''' </summary>
    Private cellValues(,) As Integer
    ''' <summary>
    ''' 1 marks a given clue that a tap cannot select, and 0 marks a cell the player fills.
    ''' </summary>
    Private givenCells(,) As Byte
    ''' <summary>
    ''' Re-entry guard for MainMouseDown, cleared on every exit path after it is set.
    ''' </summary>
    Private boardBusy As Boolean
    ''' <summary>
    ''' This pair, drawnPuzzle and drawnTransform are rewritten by the timer on alternate ticks.
    ''' </summary>
    Private swapDigitA As Integer
    Private swapDigitB As Integer
    Private drawnPuzzle As Integer
    Private drawnTransform As Integer
    Private shade1 As Color
    Private shade2 As Color
    Private shade3 As Color
    Private shade4 As Color
    Private shade5 As Color
    Private shade6 As Color
    Private shade7 As Color
    Private shade8 As Color
    Private shade9 As Color
    Private shade10 As Color
    ''' <summary>
    ''' Working channels for SetPenColors; as fields they keep the darkest shade values after a
    ''' call.
    ''' </summary>
    Private shadeRed As Integer
    Private shadeGreen As Integer
    Private shadeBlue As Integer
    Private gridBackground As Image
    Private gridGraphics As Graphics
    Private gridBuffer As Image
    Private gridCellSize As Integer
    ''' <summary>
    ''' Puzzle text per cell, where "-" marks a blank and any other entry is read as a digit.
    ''' </summary>
    Private problemCells(,) As String
    Private fullGridText As String
    Private gameFlags As ProgramFlags
    Private screenShape As Orient


    ''' <summary>
    ''' Builds ten shades: shade1 from the chosen colour, then nine more, each 17 darker per channel. A
    ''' channel below 17 stays where it is rather than going negative. For pen 2 (255,130,0) the
    ''' last shade, shade10, is (102,11,0).
    ''' </summary>
    Public Sub SetPenColors(ByVal intPen As Integer)
        'This function sets the most used pen colours
        'Also the background colours are resolved automatically
        Dim SubtractValue As Integer = 17
        ' Pens 23 to 44 reuse the colours of pens 1 to 22. Any other value matches no case, so the
        ' channels keep the values left by the previous call, which after a full call are the
        ' shade10 channels.
        Select Case intPen
            Case 0
                shadeRed = 130
                shadeGreen = 130
                shadeBlue = 130
            Case 1, 23
                shadeRed = 255
                shadeGreen = 0
                shadeBlue = 0
            Case 2, 24
                shadeRed = 255
                shadeGreen = 130
                shadeBlue = 0
            Case 3, 25
                shadeRed = 255
                shadeGreen = 255
                shadeBlue = 0
            Case 4, 26
                shadeRed = 0
                shadeGreen = 227
                shadeBlue = 0
            Case 5, 27
                shadeRed = 0
                shadeGreen = 162
                shadeBlue = 0
            Case 6, 28
                shadeRed = 173
                shadeGreen = 166
                shadeBlue = 0
            Case 7, 29
                shadeRed = 231
                shadeGreen = 227
                shadeBlue = 148
            Case 8, 30
                shadeRed = 82
                shadeGreen = 105
                shadeBlue = 148
            Case 9, 31
                shadeRed = 0
                shadeGreen = 255
                shadeBlue = 255
            Case 10, 32
                shadeRed = 0
                shadeGreen = 105
                shadeBlue = 255
            Case 11, 33
                shadeRed = 255
                shadeGreen = 0
                shadeBlue = 255
            Case 12, 34
                shadeRed = 215
                shadeGreen = 0
                shadeBlue = 0
            Case 13, 35
                shadeRed = 215
                shadeGreen = 90
                shadeBlue = 0
            Case 14, 36
                shadeRed = 215
                shadeGreen = 215
                shadeBlue = 0
            Case 15, 37
                shadeRed = 0
                shadeGreen = 187
                shadeBlue = 0
            Case 16, 38
                shadeRed = 0
                shadeGreen = 122
                shadeBlue = 0
            Case 17, 39
                shadeRed = 133
                shadeGreen = 126
                shadeBlue = 0
            Case 18, 40
                shadeRed = 191
                shadeGreen = 187
                shadeBlue = 108
            Case 19, 41
                shadeRed = 42
                shadeGreen = 65
                shadeBlue = 108
            Case 20, 42
                shadeRed = 0
                shadeGreen = 215
                shadeBlue = 215
            Case 21, 43
                shadeRed = 0
                shadeGreen = 65
                shadeBlue = 215
            Case 22, 44
                shadeRed = 215
                shadeGreen = 0
                shadeBlue = 215
        End Select

        ' shade1 takes the undarkened colour; each later shade takes one more step of 17 per
        ' channel.
        shade1 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

        ' The test runs on each step, so a channel stops at the first value below 17. For example
        ' 130 steps down to 11 and then stays there.
        If shadeRed >= SubtractValue Then shadeRed = shadeRed - SubtractValue
        If shadeGreen >= SubtractValue Then shadeGreen = shadeGreen - SubtractValue
        If shadeBlue >= SubtractValue Then shadeBlue = shadeBlue - SubtractValue

        shade2 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

        If shadeRed >= SubtractValue Then shadeRed = shadeRed - SubtractValue
        If shadeGreen >= SubtractValue Then shadeGreen = shadeGreen - SubtractValue
        If shadeBlue >= SubtractValue Then shadeBlue = shadeBlue - SubtractValue

        shade3 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

        If shadeRed >= SubtractValue Then shadeRed = shadeRed - SubtractValue
        If shadeGreen >= SubtractValue Then shadeGreen = shadeGreen - SubtractValue
        If shadeBlue >= SubtractValue Then shadeBlue = shadeBlue - SubtractValue

        shade4 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

        If shadeRed >= SubtractValue Then shadeRed = shadeRed - SubtractValue
        If shadeGreen >= SubtractValue Then shadeGreen = shadeGreen - SubtractValue
        If shadeBlue >= SubtractValue Then shadeBlue = shadeBlue - SubtractValue

        shade5 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

        If shadeRed >= SubtractValue Then shadeRed = shadeRed - SubtractValue
        If shadeGreen >= SubtractValue Then shadeGreen = shadeGreen - SubtractValue
        If shadeBlue >= SubtractValue Then shadeBlue = shadeBlue - SubtractValue

        shade6 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

        If shadeRed >= SubtractValue Then shadeRed = shadeRed - SubtractValue
        If shadeGreen >= SubtractValue Then shadeGreen = shadeGreen - SubtractValue
        If shadeBlue >= SubtractValue Then shadeBlue = shadeBlue - SubtractValue

        shade7 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

        If shadeRed >= SubtractValue Then shadeRed = shadeRed - SubtractValue
        If shadeGreen >= SubtractValue Then shadeGreen = shadeGreen - SubtractValue
        If shadeBlue >= SubtractValue Then shadeBlue = shadeBlue - SubtractValue

        shade8 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

        If shadeRed >= SubtractValue Then shadeRed = shadeRed - SubtractValue
        If shadeGreen >= SubtractValue Then shadeGreen = shadeGreen - SubtractValue
        If shadeBlue >= SubtractValue Then shadeBlue = shadeBlue - SubtractValue

        shade9 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

        If shadeRed >= SubtractValue Then shadeRed = shadeRed - SubtractValue
        If shadeGreen >= SubtractValue Then shadeGreen = shadeGreen - SubtractValue
        If shadeBlue >= SubtractValue Then shadeBlue = shadeBlue - SubtractValue

        shade10 = Color.FromArgb(shadeRed, shadeGreen, shadeBlue)

    End Sub

    ''' <summary>
    ''' Sets the shared session Context, the same assignment that CopyProblemToString makes before
    ''' and after its message box.
    ''' </summary>
    Private Sub frmSuDoku_Load(ByVal d As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AppGlobals.Session.Current.Context = ""

    End Sub


    ''' <summary>
    ''' The background must be painted first, because DrawNew fills the buffer and would cover lines
    ''' drawn earlier.
    ''' </summary>
    Private Sub DrawNewGrid()
        DrawNew()
        DrawGridLines()
    End Sub

    Private Sub DigestGridContents()
        Dim r As Integer
        Dim c As Integer


        For r = 1 To 9
            For c = 1 To 9
                ' Any entry other than "-" goes through CInt, so it must be numeric text; CInt
                ' throws on non-numeric text.
                If problemCells(r, c) = "-" Then cellValues(r, c) = 0 Else cellValues(r, c) = CInt(problemCells(r, c))
            Next c
        Next r

    End Sub

    ''' <summary>
    ''' Hit-tests a tap against the grid, selects the cell, records its block and places the keypad
    ''' beside that block before drawing it. Taps that miss every cell or land on a given cell end
    ''' without changing the selection.
    ''' </summary>
    Private Sub MainMouseDown(ByVal x As Integer, ByVal y As Integer, ByVal IsRightMouse As Boolean)

        ' Enables the timer that draws random values, so values start being drawn once the first
        ' tap arrives.
        timRandom.Enabled = True

        ' The redraw runs before the busy check, so the grid is refreshed even when this call then
        ' exits early.
        If picNewKeypad.Visible Then DrawNewGrid()
        If gameFlags.GridNeedsARefresh = True Then
            gameFlags.GridNeedsARefresh = False
            DrawNewGrid()
        End If

        ' Drops a tap that arrives while an earlier one is still being handled, instead of queuing
        ' it.
        If boardBusy Then Exit Sub
        boardBusy = True


        ' The keypad is hidden before the hit test, so when AutohideKeypad is set even a tap that
        ' misses every cell closes it.
        HideKeypad()

        Dim r As Integer
        Dim c As Integer

        Dim rx As Integer
        Dim ry As Integer

        Dim row As Integer
        Dim col As Integer


        For r = 1 To 9
            For c = 1 To 9
                ' The horizontal position x selects r and the vertical position y selects c, so
                ' row counts across and col counts down. The edges are strict, so a tap exactly on
                ' a cell border, or in a gap set by BoxGapOffset, matches no cell and leaves row at
                ' 0.
                If (x > ((r - 1) * gridCellSize + BoxGapOffset(r)) And x < (r * gridCellSize + BoxGapOffset(r))) AndAlso (y > ((c - 1) * gridCellSize + BoxGapOffset(c)) And y < (c * gridCellSize + BoxGapOffset(c))) Then
                    row = r : col = c
                    ' rx and ry give the tap position inside the matched cell, measured from its
                    ' left and top edges.
                    rx = CInt(x - ((r - 1) * gridCellSize) - BoxGapOffset(r))
                    ry = CInt(y - ((c - 1) * gridCellSize) - BoxGapOffset(c))
                    ' Exit For leaves only the inner c loop, and the r loop goes on scanning its
                    ' remaining values.
                    Exit For
                End If
            Next c
        Next r

        ' row stays 0 when no cell matched, for example on a border or in a block gap.
        If row = 0 Or col = 0 Then boardBusy = False : Exit Sub

        ' Given clues cannot be selected, and activeRow and activeCol keep the previous cell.
        If givenCells(row, col) = 1 Then
            boardBusy = False
            Exit Sub
        End If

        ' The same pair is copied into the gn globals and LastX/LastY, with gnSuDokuCol taking row
        ' and gnSuDokuRow taking col.
        activeRow = row : activeCol = col : gnSuDokuCol = row : gnSuDokuRow = col : LastX = row : LastY = col

        ' col, the vertical index, picks the band of blocks and row picks the block inside it. For
        ' example row 5 and col 8 give selectedBox 8.
        Select Case col
            Case 1, 2, 3

                Select Case row
                    Case 1, 2, 3 : selectedBox = 1
                        If screenShape.QVGA Then
                            If screenShape.Square Then
                                ' The keypad moves only when it is not sticky. InitComboBoxes sets
                                ' sticky to True, so by default it stays put. The per-block
                                ' constants are 2/3/4 on square QVGA, 1/2/3 on other QVGA and
                                ' 4/6/8 otherwise. For example, the third block across on a
                                ' non-QVGA screen puts Left at 8 + gridCellSize * 6.
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 2 : picNewKeypad.Top = 2

                            Else
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 1 : picNewKeypad.Top = 1
                            End If
                        Else
                            If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 4 : picNewKeypad.Top = 4
                        End If

                        DrawKeyPad()
                    Case 4, 5, 6 : selectedBox = 2
                        If screenShape.QVGA Then
                            If screenShape.Square Then
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 3 + (gridCellSize * 3) : picNewKeypad.Top = 2
                            Else
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 2 + (gridCellSize * 3) : picNewKeypad.Top = 1
                            End If
                        Else
                            If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 6 + (gridCellSize * 3) : picNewKeypad.Top = 4
                        End If


                        DrawKeyPad()
                    Case 7, 8, 9 : selectedBox = 3
                        If screenShape.QVGA Then
                            If screenShape.Square Then
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 4 + (gridCellSize * 6) : picNewKeypad.Top = 2
                            Else
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 3 + (gridCellSize * 6) : picNewKeypad.Top = 1
                            End If
                        Else
                            If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 8 + (gridCellSize * 6) : picNewKeypad.Top = 4
                        End If


                        DrawKeyPad()
                End Select

            Case 4, 5, 6

                Select Case row
                    Case 1, 2, 3 : selectedBox = 4
                        If screenShape.QVGA Then
                            If screenShape.Square Then
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 2 : picNewKeypad.Top = 3 + (gridCellSize * 3)
                            Else
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 1 : picNewKeypad.Top = 2 + (gridCellSize * 3)
                            End If
                        Else
                            If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 4 : picNewKeypad.Top = 6 + (gridCellSize * 3)
                        End If


                        DrawKeyPad()
                    Case 4, 5, 6 : selectedBox = 5
                        If screenShape.QVGA Then
                            If screenShape.Square Then
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 3 + (gridCellSize * 3) : picNewKeypad.Top = 3 + (gridCellSize * 3)
                            Else
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 2 + (gridCellSize * 3) : picNewKeypad.Top = 2 + (gridCellSize * 3)
                            End If
                        Else
                            If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 6 + (gridCellSize * 3) : picNewKeypad.Top = 6 + (gridCellSize * 3)
                        End If

                        DrawKeyPad()
                    Case 7, 8, 9 : selectedBox = 6
                        If screenShape.QVGA Then
                            If screenShape.Square Then
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 4 + (gridCellSize * 6) : picNewKeypad.Top = 3 + (gridCellSize * 3)
                            Else
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 3 + (gridCellSize * 6) : picNewKeypad.Top = 2 + (gridCellSize * 3)
                            End If
                        Else
                            If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 8 + (gridCellSize * 6) : picNewKeypad.Top = 6 + (gridCellSize * 3)
                        End If

                        DrawKeyPad()
                End Select
            Case 7, 8, 9
                Select Case row
                    Case 1, 2, 3 : selectedBox = 7
                        If screenShape.QVGA Then
                            If screenShape.Square Then
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 2 : picNewKeypad.Top = 4 + (gridCellSize * 6)
                            Else
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 1 : picNewKeypad.Top = 3 + (gridCellSize * 6)
                            End If
                        Else
                            If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 4 : picNewKeypad.Top = 8 + (gridCellSize * 6)
                        End If

                        DrawKeyPad()
                    Case 4, 5, 6 : selectedBox = 8
                        If screenShape.QVGA Then
                            If screenShape.Square Then
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 3 + (gridCellSize * 3) : picNewKeypad.Top = 4 + (gridCellSize * 6)
                            Else
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 2 + (gridCellSize * 3) : picNewKeypad.Top = 3 + (gridCellSize * 6)
                            End If
                        Else
                            If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 6 + (gridCellSize * 3) : picNewKeypad.Top = 8 + (gridCellSize * 6)
                        End If

                        DrawKeyPad()
                    Case 7, 8, 9 : selectedBox = 9
                        If screenShape.QVGA Then
                            If screenShape.Square Then
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 4 + (gridCellSize * 6) : picNewKeypad.Top = 4 + (gridCellSize * 6)
                            Else
                                If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 3 + (gridCellSize * 6) : picNewKeypad.Top = 3 + (gridCellSize * 6)
                            End If
                        Else
                            If Not gameFlags.KeypadIsSticky Then picNewKeypad.Left = 8 + (gridCellSize * 6) : picNewKeypad.Top = 8 + (gridCellSize * 6)
                        End If

                        DrawKeyPad()
                End Select

        End Select


        ' Reached only after a hit on a non-given cell; the earlier exits clear the flag on their
        ' own.
        boardBusy = False

    End Sub

    ''' <summary>
    ''' Stops the timer before asking the application to exit.
    ''' </summary>
    Private Sub ExitApplication()
        timRandom.Enabled = False

        Application.Exit()

    End Sub


    ''' <summary>
    ''' Rebuilds the drawing surface on gridBuffer and repaints the background, leaving the
    ''' gridGraphics field ready for later drawing.
    ''' </summary>
    Private Sub DrawNew()
        If gridGraphics IsNot Nothing Then gridGraphics.Dispose()
        ' The previous Graphics is disposed before a new one is made, so only one surface on the
        ' buffer is held at a time.
        gridGraphics = Graphics.FromImage(gridBuffer)

        'Draw the background
        gridGraphics.FillRectangle(gridBackBrush, 0, 0, 480, 480)

        ' The fixed 480 by 480 fill covers the buffer edges that gridBackground does not reach,
        ' and the image is then drawn over it from the origin.
        gridGraphics.DrawImage(gridBackground, 0, 0)
    End Sub

    ''' <summary>
    ''' Sets the default keypad behaviour. Because KeypadIsSticky becomes True, MainMouseDown leaves
    ''' the keypad where it is until that flag changes.
    ''' </summary>
    Private Sub InitComboBoxes()
        SetLevelCombo("")
        SetNoteCombo("")

        gameFlags.KeypadIsDraggable = True
        gameFlags.KeypadIsSticky = True
        gameFlags.AutohideKeypad = True
        gameFlags.OkAlwaysClosesKeypad = True
        gameFlags.KeypadIsHeavy = True

    End Sub

    ''' <summary>
    ''' Marks the given and blank cells of the current puzzle from its 81-character problem string.
    ''' </summary>
    Private Sub InterpretProblem()
        Dim s As String
        Dim a As Integer
        Dim row As Integer
        Dim col As Integer


        ' Takes puzzleIndex as it stands, so PickDrawnPuzzle must run first for a newly drawn
        ' puzzle to be loaded.
        s = GetProblemString(puzzleIndex, gameFlags.LevelSelected)

        row = 1
        col = 1
        a = 1
        Do

            ' Past the end of a short string Mid returns "", which is not "-", so those cells are
            ' marked as given. cellValues is written only for blanks, so given cells keep whatever cellValues
            ' already held.
            If Mid(s, a, 1) = "-" Then
                cellValues(row, col) = 0
                givenCells(row, col) = 0
            Else
                givenCells(row, col) = 1
            End If

            ' row advances first, so the characters fill the grid across and then down. For
            ' example character 10 lands on row 1, col 2, and character 81 on row 9, col 9.
            row = row + 1
            If row = 10 Then row = 1 : col = col + 1


            a += 1
        Loop Until a > 81
    End Sub

    Private Sub PickDrawnPuzzle()
        ' InterpretProblem reads puzzleIndex, so the timer value taken here is the index it will
        ' load.
        puzzleIndex = drawnPuzzle
        fullGridText = GetGridString(puzzleIndex, gameFlags.LevelSelected)

    End Sub

    ''' <summary>
    ''' Returns True only when every column and every row of problemCells adds up to 45, with blanks
    ''' skipped. Only the totals are compared, with no test for repeated digits or 3x3 blocks.
    ''' </summary>
    Private Function IsGridValid() As Boolean
        Dim HasError As Boolean
        Dim sum As Integer
        Dim r As Integer
        Dim c As Integer

        For c = 1 To 9
            sum = 0
            For r = 1 To 9
                ' A blank counts as 0 here, so a line that has any blank cannot reach 45 unless
                ' its other digits make up the total.
                If problemCells(r, c) <> "-" And problemCells(r, c) <> "" Then
                    sum = sum + CInt(problemCells(r, c))
                End If
            Next r
            ' The scan goes on after a failure; HasError only gathers the result.
            If sum <> 45 Then HasError = True
        Next c

        For r = 1 To 9
            sum = 0
            For c = 1 To 9
                If problemCells(r, c) <> "-" And problemCells(r, c) <> "" Then
                    sum = sum + CInt(problemCells(r, c))
                End If
            Next c
            If sum <> 45 Then HasError = True
        Next r

        If HasError Then IsGridValid = False Else IsGridValid = True
    End Function

    ''' <summary>
    ''' Loads an icon from a resource embedded in the running assembly.
    ''' </summary>
    Friend Function GetEmbeddedIcon(ByVal resourceName As String) As Icon
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' The resource name is the assembly's simple name followed directly by resourceName, so
        ' resourceName must carry any separating dot. GetManifestResourceStream returns Nothing
        ' when no resource matches, and the Icon constructor then throws.
        Dim s As System.IO.Stream = asm.GetManifestResourceStream(asm.GetName().Name & "" & resourceName & "")
        GetEmbeddedIcon = New Icon(s)
        ' Closed only after the Icon constructor has read the stream; an exception in the
        ' constructor skips this line.
        s.Close()
    End Function

    ''' <summary>
    ''' Reports whether the player has not yet entered anything, based on a count of the non-zero
    ''' cells.
    ''' </summary>
    Private Function IsUnSolved() As Boolean
        Dim c As Integer
        Dim r As Integer

        Dim temp As Integer

        For r = 1 To 9
            For c = 1 To 9
                If cellValues(r, c) <> 0 Then temp = temp + 1
            Next c
        Next r

        ' True only when no cell in cellValues holds a non-zero value.
        If temp < 1 Then IsUnSolved = True Else IsUnSolved = False
    End Function

    ''' <summary>
    ''' A sum test only: every row and column of cellValues must add up to 45. IsFinished runs the
    ''' stricter checks afterwards.
    ''' </summary>
    Private Function IsSolved() As Boolean
        Dim c As Integer
        Dim r As Integer

        ' Starts out True and is cleared by the first line whose total is wrong.
        IsSolved = True

        For r = 1 To 9
            ' columnTotal and rowTotal are form fields, so after the call they hold the totals of
            ' the last line checked.
            columnTotal = 0
            rowTotal = 0
            For c = 1 To 9
                ' cellValues(c, r) sums one line and cellValues(r, c) the line crossing it, so each pass checks a
                ' row and a column together. Empty cells count as 0, and the first line that is
                ' off 45 ends the scan.
                columnTotal = columnTotal + cellValues(c, r)
                rowTotal = rowTotal + cellValues(r, c)
            Next c
            ' Example: if row 1 holds 1 to 9 but column 1 adds up to 44, the first pass sets the
            ' result to False and the scan stops.
            If columnTotal <> 45 Or rowTotal <> 45 Then IsSolved = False : Exit For
        Next r

    End Function


    ''' <summary>
    ''' Shows the entered grid and solutionGrid as digit strings in a message box.
    ''' </summary>
    Private Sub CopyProblemToString()
        Dim r As Integer
        Dim c As Integer

        Dim s As String
        Dim d As String
        Dim e As String

        ' r is the outer loop and c the inner one, so the digits run c 1 to 9 for each r. That is
        ' the reverse of the order InterpretProblem reads, and empty cells show as 0.
        For r = 1 To 9
            For c = 1 To 9
                s = s & CType(cellValues(r, c), String)
                d = d & CType(solutionGrid(r, c), String)
            Next c
        Next r

        ' The strings start as Nothing, which the & operator treats as empty text, so e holds the
        ' two 81-digit strings.
        e = e & s & vbCrLf & vbCrLf
        e = e & d & vbCrLf & vbCrLf
        AppGlobals.Session.Current.Context = ""


        ' Shows cellValues and then solutionGrid, 81 digits each, separated by blank lines.
        MsgBox(e)
        AppGlobals.Session.Current.Context = ""

    End Sub

    Private Sub HideKeypad()
        If gameFlags.AutohideKeypad Then picNewKeypad.Visible = False
    End Sub


    Private Sub timRandom_Tick(ByVal d As Object, ByVal e As System.EventArgs) Handles timRandom.Tick
        ' While undoInProgress is True, no values are drawn and the toggle keeps its state.
        If undoInProgress = True Then Exit Sub
        ' drawOnNextTick flips on every tick, so new values are drawn only on every second tick.
        If drawOnNextTick = False Then
            ' Rnd returns values from 0 up to but not including 1, so 1 + Rnd * 8 ranges from 1 to
            ' just below 9, and CInt rounds that to 1 through 9. For example 0.95 gives 8.6 and so
            ' 9. The end values 1 and 9 come up about half as often as the others.
            swapDigitA = CInt(1 + (Rnd() * 8))
            swapDigitB = CInt(1 + (Rnd() * 8))
            ' The same rounding gives a puzzle number from 1 to MAX_PUZZLES, which PickDrawnPuzzle
            ' copies into puzzleIndex.
            drawnPuzzle = CInt(1 + (Rnd() * (MAX_PUZZLES - 1)))
            ' Gives a value from 1 to 5 by the same rounding, with 1 and 5 the less likely values.
            drawnTransform = CInt(1 + (Rnd() * 4))
            drawOnNextTick = True
        Else
            drawOnNextTick = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the colour code of every cell, indices 1 to 9 in each dimension, to 0.
    ''' </summary>
    Private Sub ClearCellColours()
        Dim a As Integer
        Dim b As Integer

        For a = 1 To 9
            For b = 1 To 9
                cellColours(a, b) = 0
            Next b
        Next a
    End Sub

    ''' <summary>
    ''' Clears all nine candidate marks of every cell, indices 1 to 9 in each of the three
    ''' dimensions.
    ''' </summary>
    Private Sub ClearCandidateMarks()
        Dim r As Integer
        Dim c As Integer

        Dim e As Integer
        For r = 1 To 9
            For c = 1 To 9
                For e = 1 To 9
                    candidateMarks(r, c, e) = 0
                Next e
            Next c
        Next r
    End Sub

    ''' <summary>
    ''' Calls GiveCongrats only when the sum test passes and the block, column and row checks all
    ''' succeed. Otherwise it returns without any message.
    ''' </summary>
    Private Sub IsFinished()
        Dim IsRandomError As Boolean


        ' The cheap totals test comes first, so the three stricter checks run only on a grid whose
        ' lines all add up to 45.
        If IsSolved() Then
            'check if any problems remain
            If Not IsDigmaBlockOk(False) Then IsRandomError = True
            If Not IsColumnOk(False) Then IsRandomError = True
            If Not IsRowOk(False) Then IsRandomError = True

            ' A grid that passes the totals test but fails a stricter check ends here silently.
            If IsRandomError Then Exit Sub

            GiveCongrats()
        End If


    End Sub

End Class
End Namespace
