' Turns an 81-character pattern into a placed Kakuro board and handles taps on that board.
' LoadPuzzle reads patternText into cellValues and blockedCells. It applies the orientation chosen
' by drawnTransform, then shifts the used area toward the bottom-right corner. It copies the
' placed digits into solutionGrid, builds clueTotals and finally clears cellValues so the player
' starts from an empty grid. HandleGridClick maps a pixel position to a cell and either shows clue
' help for a blocked cell or opens the keypad over the 3x3 band that holds the tapped cell.
Namespace BrainSchool
Partial Public Class frmKakuro
    Inherits GameForm(Of frmKakuro)

    Friend WithEvents timRandom As System.Windows.Forms.Timer

    ''' <summary>
    ''' Clue sums per cell, indexed (column, row) like cellValues. A blocked cell counts as a clue
    ''' cell only when its Across or Down total is nonzero.
    ''' </summary>
    Private clueTotals(,) As frmKakuro.Tot
    ''' <summary>
    ''' Which 3x3 region of the grid the keypad was last opened for, numbered 1 to 9 across then
    ''' down. For example, a cell in columns 4-6 and rows 7-9 gives 8.
    ''' </summary>
    Dim keypadBlock As Integer
    ''' <summary>
    ''' Holds the digits after orientation and shifting, captured before cellValues is cleared, so
    ''' it keeps the answer while cellValues holds the player's entries.
    ''' </summary>
    Dim solutionGrid(,) As Byte
    ''' <summary>
    ''' A value of 1 marks a blocked cell and 0 marks a cell the player fills. Cells moved in from
    ''' outside the board by the shift routines arrive as 1.
    ''' </summary>
    Dim blockedCells(,) As Byte
    ''' <summary>
    ''' Chooses the orientation in LoadPuzzle's first Select Case.
    ''' </summary>
    Dim drawnTransform As Integer
    ''' <summary>
    ''' When True, HandleGridClick shows a message box and touches no cell, even though it still
    ''' starts timRandom.
    ''' </summary>
    Dim isUQTisUbM As Boolean
    ''' <summary>
    ''' Read as 81 single characters, nine per row, with position col + (row - 1) * 9.
    ''' </summary>
    Dim patternText As String

    ''' <summary>
    ''' Counts the first-index positions (i) in cellValues that hold at least one nonzero value. An
    ''' all-zero grid gives 0. Gaps are not detected, so used positions 2, 3 and 7 count as 3.
    ''' </summary>
    Private Function CountUsedColumns() As Integer
        Dim columnUsed As Boolean
        Dim count As Integer = 0

        For i As Integer = 1 To 9
            columnUsed = False
            For j As Integer = 1 To 9
                If cellValues(i, j) <> 0 Then
                    columnUsed = True
                End If
            Next
            If columnUsed Then
                count += 1
            End If
        Next
        CountUsedColumns = count
    End Function
    ''' <summary>
    ''' Mirrors CountUsedColumns on the second index: it counts the j positions in which any cell is
    ''' nonzero.
    ''' </summary>
    Private Function CountUsedRows() As Integer
        Dim rowUsed As Boolean
        Dim count As Integer = 0

        For j As Integer = 1 To 9
            rowUsed = False
            For i As Integer = 1 To 9
                If cellValues(i, j) <> 0 Then
                    rowUsed = True
                End If
            Next
            If rowUsed Then
                count = count + 1
            End If
        Next
        CountUsedRows = count
    End Function
    ''' <summary>
    ''' Scans the first index from 1 upward and returns the first i that has a nonzero cell. If
    ''' every cell is zero, the loops finish without assigning, and the function returns Integer's
    ''' default of 0.
    ''' </summary>
    Private Function FirstUsedColumn() As Integer
        For r As Integer = 1 To 9
            For s As Integer = 1 To 9
                If cellValues(r, s) <> 0 Then
                    FirstUsedColumn = r
                    Return FirstUsedColumn
                End If
            Next
        Next
    End Function
    ''' <summary>
    ''' Returns the lowest second index j that has a nonzero cell, or 0 when the grid holds no
    ''' nonzero value.
    ''' </summary>
    Private Function FirstUsedRow() As Integer
        For s As Integer = 1 To 9
            For r As Integer = 1 To 9
                If cellValues(r, s) <> 0 Then
                    FirstUsedRow = s
                    Return FirstUsedRow
                End If
            Next
        Next
    End Function
    ''' <summary>
    ''' The steps must run in this order. The counts and first-used positions are taken after the
    ''' transform, the shifts depend on those counts, and solutionGrid and the clue totals are
    ''' captured before the final clearing.
    ''' </summary>
    Private Sub LoadPuzzle()
        ' Runs before any grid writes, so the board is sized before cellValues and blockedCells
        ' are filled.
        SizeBoard()
        Dim usedRows As Integer, firstColumn As Integer, rowShift As Integer, columnShift As Integer, usedColumns As Integer, firstRow As Integer
        Dim cellText As String
        Dim col As Integer, row As Integer
        For col = 1 To 9
            For row = 1 To 9
                ' Column 3 of row 2 reads character 3 + 1 * 9 = 12. A patternText shorter than 81
                ' characters makes Mid return an empty string for the missing positions.
                cellText = Mid(patternText, col + (row - 1) * 9, 1)
                ' Any character other than the decoded marker is taken as a digit through CInt,
                ' and the cell is left open. A cell whose character equals the marker gets value 0
                ' and becomes blocked.
                If cellText <> StringDecoder.TextCodec.Decode("MAA=") Then
                    cellValues(col, row) = CInt(cellText)
                    blockedCells(col, row) = 0
                Else
                    cellValues(col, row) = 0
                    blockedCells(col, row) = 1
                End If
            Next
        Next
        ' drawnTransform picks which of these calls run, and values outside 1 to 5 run none. Cases 1
        ' and 5 make the same calls.
        Select Case drawnTransform
            Case 1
                QuarterTurn(False)
                QuarterTurn(False)
            Case 2
                MirrorAcross(False)
            Case 3
                MirrorDiagonal(False)
                MirrorDiagonal(False)
            Case 4
                MirrorDown(False)
            Case 5
                QuarterTurn(False)
                QuarterTurn(False)
        End Select
        ' Measured after the orientation change, because the transform may have moved the used
        ' area to other rows and columns.
        usedColumns = CountUsedColumns()
        usedRows = CountUsedRows()
        firstColumn = FirstUsedColumn()
        firstRow = FirstUsedRow()
        ' Right-aligns the used block when its rows are contiguous. First used row 2 with 5 used
        ' rows gives 10 - 7 = 3 downward shifts, which moves the last used row from 6 to 9. An
        ' empty grid gives 10 - (0 + 0) = 10, which matches no case below, so nothing shifts.
        rowShift = 10 - (firstRow + usedRows)
        columnShift = 10 - (firstColumn + usedColumns)
        ' Each ShiftRight moves everything one column, so the case number is the count of calls.
        ' Values outside 0 to 7 run none.
        Select Case columnShift
            Case 0 'nothing
            Case 1
                ShiftRight()
            Case 2
                ShiftRight() : ShiftRight()
            Case 3
                ShiftRight() : ShiftRight() : ShiftRight()
            Case 4
                ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight()
            Case 5
                ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight()
            Case 6
                ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight()
            Case 7
                ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight() : ShiftRight()
        End Select
        ' Applies the row offset the same way, one ShiftDown per step. Values outside 0 to 7 leave
        ' the rows where they are.
        Select Case rowShift
            Case 0 'nothing
            Case 1
                ShiftDown()
            Case 2
                ShiftDown() : ShiftDown()
            Case 3
                ShiftDown() : ShiftDown() : ShiftDown()
            Case 4
                ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown()
            Case 5
                ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown()
            Case 6
                ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown()
            Case 7
                ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown() : ShiftDown()
        End Select
        ' The copy is taken after both shifts, so solutionGrid coordinates match the board the
        ' player sees.
        For col = 1 To 9
            For row = 1 To 9
                solutionGrid(col, row) = cellValues(col, row)
            Next
        Next
        ' Runs while cellValues still holds the placed digits, before the loop below zeroes them.
        ComputeClueTotals()
        ' Leaves every cell at 0 for play. blockedCells is not touched, so the layout stays in
        ' place.
        For col = 1 To 9
            For row = 1 To 9
                cellValues(col, row) = 0
            Next
        Next
    End Sub
    ''' <summary>
    ''' Moves the whole grid one step along the first index. Column i takes column i - 1, and the
    ''' content of column 9 is dropped.
    ''' </summary>
    Private Sub ShiftRight()
        Dim values(9, 9) As Integer
        ' Sized 0 to 10 and preset to 1, so the border entries stay 1 after the copy below.
        ' Reading flags(0, j) for column 1 therefore yields a blocked cell. The matching values(0,
        ' j) is never written and reads 0.
        Dim flags(10, 10) As Integer
        For i As Integer = 0 To 10
            For j As Integer = 0 To 10
                flags(i, j) = 1
            Next
        Next

        For i As Integer = 1 To 9
            For j As Integer = 1 To 9
                values(i, j) = cellValues(i, j)
                flags(i, j) = blockedCells(i, j)
            Next
        Next
        ' Reads from the snapshot arrays rather than cellValues, so a cell already overwritten in
        ' this loop is not read again as a source.
        For i As Integer = 1 To 9
            For j As Integer = 1 To 9
                cellValues(i, j) = values(i - 1, j)
                blockedCells(i, j) = flags(i - 1, j)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Same as ShiftRight but along the second index. Row j takes row j - 1, row 1 becomes blocked
    ''' with value 0, and row 9's content is dropped.
    ''' </summary>
    Private Sub ShiftDown()
        Dim values(9, 9) As Integer
        Dim flags(10, 10) As Integer
        For i As Integer = 0 To 10
            For j As Integer = 0 To 10
                flags(i, j) = 1
            Next
        Next
        For i As Integer = 1 To 9
            For j As Integer = 1 To 9
                values(i, j) = cellValues(i, j)
                flags(i, j) = blockedCells(i, j)
            Next
        Next
        ' The new values come from the copies, so writing row j does not affect the source read
        ' for row j + 1.
        For i As Integer = 1 To 9
            For j As Integer = 1 To 9
                cellValues(i, j) = values(i, j - 1)
                blockedCells(i, j) = flags(i, j - 1)
            Next
        Next
    End Sub
    ''' <summary>
    ''' j is the horizontal pixel and i the vertical pixel within the grid. Both are compared
    ''' against multiples of gridCellSize.
    ''' </summary>
    Private Sub HandleGridClick(ByVal j As Integer, ByVal i As Integer, ByVal TryItOut As Boolean)
        Dim col As Integer, offsetX As Integer, row As Integer, offsetY As Integer
        ' Enabled on every call, including calls refused by the two message branches below.
        timRandom.Enabled = True

        ' The two message branches share a pattern. The status is set to one encoded value while
        ' the modal box is open and to another once it closes, and no cell or keypad state
        ' changes.
        If isUQTisUbM Then
            Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode("bQBzAGcAYgBvAHgA")
            MsgBox(StringDecoder.TextCodec.Decode("WQBvAHUAcgAgAHQAcgBpAGEAbAAgAG8AZgAgAEsAYQBrAHUAcgBvACAAaQBzACAAbwB2AGUAcgAuACAAUABsAGUAYQBzAGUAIAByAGUAZwBpAHMAdABlAHIAIAB0AG8AIABjAG8AbgB0AGkAbgB1AGUAIABwAGwAYQB5AGkAbgBnACEA"), MsgBoxStyle.Information, StringDecoder.TextCodec.Decode("VAByAGkAYQBsACAATwB2AGUAcgA="))
            Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode("dQBuAGsAbgBvAHcAbgA=")
        ElseIf gameFlags.GameFinishedKakuroComplete Then
            Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode("bQBzAGcAYgBvAHgA")
            MsgBox(StringDecoder.TextCodec.Decode("VABoAGkAcwAgAEsAYQBrAHUAcgBvACAAaQBzACAAbwB2AGUAcgAuACAAUABsAGUAYQBzAGUAIABjAHIAZQBhAHQAZQAgAGEAIABuAGUAdwAgAG8AbgBlAC4A"), MsgBoxStyle.Exclamation, StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"))
            Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode("dQBuAGsAbgBvAHcAbgA=")
        Else
            ' A visible keypad is redrawn over before a new one may be opened. If
            ' GridNeedsARefresh is also set, RedrawBoard runs a second time.
            If picNewKeypad.Visible = True Then
                RedrawBoard()
            End If

            If gameFlags.GridNeedsARefresh Then
                ' Cleared before the redraw, so a later click does not redraw again unless
                ' something sets the flag anew.
                gameFlags.GridNeedsARefresh = False
                RedrawBoard()
            End If

            ' gridClickActive is set on entry and cleared on each of the three outcomes below, so
            ' a click arriving while it is True does nothing past the redraws.
            If Not gridClickActive Then
                gridClickActive = True
                HideKeypad()

                'find the key offset
                Dim keyX As Integer, keyY As Integer
                ' The comparisons are strict. With gridCellSize 20 and j = 47, only keyX = 3 fits
                ' (40 < 47 < 60), giving offsetX 7. Exit For leaves only the inner loop, but later
                ' keyX ranges cannot match again.
                For keyX = 1 To 9
                    For keyY = 1 To 9
                        If j > (keyX - 1) * gridCellSize And j < keyX * gridCellSize Then
                            If i > (keyY - 1) * gridCellSize And i < keyY * gridCellSize Then
                                col = keyX
                                row = keyY
                                offsetX = j - (keyX - 1) * gridCellSize
                                offsetY = i - (keyY - 1) * gridCellSize
                                Exit For
                            End If
                        End If
                    Next
                Next

                ' A pixel exactly on a cell border, or outside the 9x9 area, matches no cell and
                ' leaves col or row at 0, so the click is dropped.
                If col = 0 Or row = 0 Then
                    gridClickActive = False
                Else
                    ' offsetX and offsetY give the tap position inside the clue cell. They are
                    ' passed on so ShowClueHelp receives where in the cell the tap landed.
                    If blockedCells(col, row) = 1 Then
                        If clueTotals(col, row).Across <> 0 Or clueTotals(col, row).Down <> 0 Then
                            ShowClueHelp(col, row, offsetX, offsetY)
                        End If
                        gridClickActive = False
                    Else
                        ' Only open cells become active. col and row come from the hit test, so
                        ' both are always 1 to 9 here.
                        activeCol = col
                        activeRow = row

                        'draw the Keypad
                        Select Case activeRow
                            ' The keypad sits at the top-left corner of the tapped 3x3 band. Left
                            ' is margin + gridCellSize * 3 * (column band) and Top is margin +
                            ' gridCellSize * 3 * (row band). For a cell in column 5, row 8, that
                            ' gives Left = margin + 3 * gridCellSize and Top = margin + 6 *
                            ' gridCellSize.
                            Case 1 To 3
                                Select Case activeCol
                                    Case 1 To 3
                                        keypadBlock = 1
                                        ' The margin is 2 on QVGA screens, and the Square and
                                        ' non-Square branches set identical values. Other screens
                                        ' use a margin of 5.
                                        If screenShape.QVGA Then
                                            If screenShape.Square Then
                                                ' A sticky keypad keeps its position, but keypadBlock is
                                                ' still updated and ShowKeypad is still called.
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2
                                                    picNewKeypad.Top = 2
                                                End If
                                            Else
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2
                                                    picNewKeypad.Top = 2
                                                End If
                                            End If
                                        Else
                                            If gameFlags.KeypadIsSticky = False Then
                                                picNewKeypad.Left = 5
                                                picNewKeypad.Top = 5
                                            End If
                                        End If
                                        ' Runs whether or not the keypad is sticky, so a sticky
                                        ' keypad reopens at its previous Left and Top.
                                        ShowKeypad()
                                    Case 4 To 6
                                        keypadBlock = 2
                                        If screenShape.QVGA Then
                                            If screenShape.Square Then
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 3
                                                    picNewKeypad.Top = 2
                                                End If
                                            Else
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 3
                                                    picNewKeypad.Top = 2
                                                End If
                                            End If
                                        Else
                                            If gameFlags.KeypadIsSticky = False Then
                                                picNewKeypad.Left = 5 + gridCellSize * 3
                                                picNewKeypad.Top = 5
                                            End If
                                        End If
                                        ShowKeypad()
                                    Case 7 To 9
                                        keypadBlock = 3
                                        If screenShape.QVGA Then
                                            If screenShape.Square Then
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 6
                                                    picNewKeypad.Top = 2
                                                End If
                                            Else
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 6
                                                    picNewKeypad.Top = 2
                                                End If
                                            End If
                                        Else
                                            If gameFlags.KeypadIsSticky = False Then
                                                picNewKeypad.Left = 5 + gridCellSize * 6
                                                picNewKeypad.Top = 5
                                            End If
                                        End If
                                        ShowKeypad()
                                End Select
                            Case 4 To 6
                                Select Case activeCol
                                    Case 1 To 3
                                        keypadBlock = 4
                                        If screenShape.QVGA Then
                                            If screenShape.Square Then
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2
                                                    picNewKeypad.Top = 2 + gridCellSize * 3
                                                End If
                                            Else
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2
                                                    picNewKeypad.Top = 2 + gridCellSize * 3
                                                End If
                                            End If
                                        Else
                                            If gameFlags.KeypadIsSticky = False Then
                                                picNewKeypad.Left = 5
                                                picNewKeypad.Top = 5 + gridCellSize * 3
                                            End If
                                        End If
                                        ShowKeypad()
                                    Case 4 To 6
                                        keypadBlock = 5
                                        If screenShape.QVGA Then
                                            If screenShape.Square Then
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 3
                                                    picNewKeypad.Top = 2 + gridCellSize * 3
                                                End If
                                            Else
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 3
                                                    picNewKeypad.Top = 2 + gridCellSize * 3
                                                End If
                                            End If
                                        Else
                                            If gameFlags.KeypadIsSticky = False Then
                                                picNewKeypad.Left = 5 + gridCellSize * 3
                                                picNewKeypad.Top = 5 + gridCellSize * 3
                                            End If
                                        End If
                                        ShowKeypad()
                                    Case 7 To 9
                                        keypadBlock = 6
                                        If screenShape.QVGA Then
                                            If screenShape.Square Then
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 6
                                                    picNewKeypad.Top = 2 + gridCellSize * 3
                                                End If
                                            Else
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 6
                                                    picNewKeypad.Top = 2 + gridCellSize * 3
                                                End If
                                            End If
                                        Else
                                            If gameFlags.KeypadIsSticky = False Then
                                                picNewKeypad.Left = 5 + gridCellSize * 6
                                                picNewKeypad.Top = 5 + gridCellSize * 3
                                            End If
                                        End If
                                        ShowKeypad()
                                End Select
                            Case 7 To 9
                                Select Case activeCol
                                    Case 1 To 3
                                        keypadBlock = 7
                                        If screenShape.QVGA Then
                                            If screenShape.Square Then
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2
                                                    picNewKeypad.Top = 2 + gridCellSize * 6
                                                End If
                                            Else
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2
                                                    picNewKeypad.Top = 2 + gridCellSize * 6
                                                End If
                                            End If
                                        Else
                                            If gameFlags.KeypadIsSticky = False Then
                                                picNewKeypad.Left = 5
                                                picNewKeypad.Top = 5 + gridCellSize * 6
                                            End If
                                        End If
                                        ShowKeypad()
                                    Case 4 To 6
                                        keypadBlock = 8
                                        If screenShape.QVGA Then
                                            If screenShape.Square Then
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 3
                                                    picNewKeypad.Top = 2 + gridCellSize * 6
                                                End If
                                            Else
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 3
                                                    picNewKeypad.Top = 2 + gridCellSize * 6
                                                End If
                                            End If
                                        Else
                                            If gameFlags.KeypadIsSticky = False Then
                                                picNewKeypad.Left = 5 + gridCellSize * 3
                                                picNewKeypad.Top = 5 + gridCellSize * 6
                                            End If
                                        End If
                                        ShowKeypad()
                                    Case 7 To 9
                                        keypadBlock = 9
                                        If screenShape.QVGA Then
                                            If screenShape.Square Then
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 6
                                                    picNewKeypad.Top = 2 + gridCellSize * 6
                                                End If
                                            Else
                                                If gameFlags.KeypadIsSticky = False Then
                                                    picNewKeypad.Left = 2 + gridCellSize * 6
                                                    picNewKeypad.Top = 2 + gridCellSize * 6
                                                End If
                                            End If
                                        Else
                                            If gameFlags.KeypadIsSticky = False Then
                                                picNewKeypad.Left = 5 + gridCellSize * 6
                                                picNewKeypad.Top = 5 + gridCellSize * 6
                                            End If
                                        End If
                                        ShowKeypad()
                                End Select
                        End Select
                        ' Cleared only after ShowKeypad returns, so a click raised during the
                        ' keypad display is still ignored by the guard.
                        gridClickActive = False
                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
