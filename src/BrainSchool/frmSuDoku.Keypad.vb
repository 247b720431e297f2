' Runs the touch keypad beside the SuDoku grid and repaints grid cells, the active-cell frame and
' the keypad images. Each of these works in one of three pixel layouts, picked by moOrient's QVGA
' and Square flags. MouseDown records the press. MouseUp, unless the drag flag is set, maps the
' release point to a keypad area and then enters a digit through KeypadNumberClicked, clears,
' selects one of six candidate views through mnNewKeypadClicked, or toggles EditCandidateMode. The
' drawing routines share the form-level Graphics objects, the elSuDokuGrid values and the
' highlight table, and shift cells past the gaps between 3x3 blocks.
#Region " Imports "
Imports System.Drawing.Imaging
#End Region
Namespace BrainSchool
Partial Public Class frmSuDoku
    Inherits System.Windows.Forms.Form

#Region " Fields "

    Private mnNewKeypadMouseX As Integer
    ''' <summary>
    ''' While True, MouseUp only clears this flag and ignores the position, so a release that ends a
    ''' drag does not also press a key; MouseDown resets it to False on every press.
    ''' </summary>
    Private mbNewKeypadDrag As Boolean
    Private mnNewKeypadLeftOld As Integer
    Private _MainImageAdjust As ImageAttributes
    Private mnNewKeypadTopOld As Integer
    Private mnNewKeypadMouseY As Integer
    Private bmpBufferKeypad As Image
    Private mnLoopCol As Integer
    Private mnLoopRow As Integer
    Private NewKeypadGraphics As Graphics
    ''' <summary>
    ''' Cell images indexed by (cell value, highlight state); RefreshSuDokuGridAfterFindCandidates
    ''' picks the first index from elSuDokuGrid and the second from mnColRowHighlight.
    ''' </summary>
    Private SuDokuGridBitmap As Image(,)
    ''' <summary>
    ''' Keypad images indexed by (digit 1-9, view); the second index is 0 for square QVGA and
    ''' mnNewKeypadClicked in the other layouts.
    ''' </summary>
    Private KeypadImages As Image(,)
    Private BlueMark As Image
    Private RedMark As Image
    Private gnSuDokuCol As Integer
    Private gnSuDokuRow As Integer
    ''' <summary>
    ''' Candidate view chosen on the keypad: 0 until a candidate area is tapped, then 1 to 6 as set
    ''' in MouseUp; DrawNewKeypad uses it to choose which column of KeypadImages to show.
    ''' </summary>
    Private mnNewKeypadClicked As Integer
    Private mnColRowHighlight As Byte(,)
    ''' <summary>
    ''' Cell values indexed (column, row) with both running 1 to 9; 0 marks an empty cell, which the
    ''' refresh loop sends to EmptyFindCandidate instead of drawing a digit image.
    ''' </summary>
    Private elSuDokuGrid As Integer(,)
    ''' <summary>
    ''' Pixel offsets of the cell currently being drawn, rewritten for each filled cell by the
    ''' refresh loop before its DrawImage call.
    ''' </summary>
    Private mnSuDokuBorder As Integer
    Private mnSuDokuBorderTop As Integer
    Private mbCandidateModeChanged As Boolean
    Private ActiveCellRectangleBorderPen As Pen
    Private OriginalSuDokuGridGraphics As Graphics
    Private bmpBufferSuDokuGrid As Image
    Private mnButtonWidth As Integer
    ''' <summary>
    ''' Used only as the top5 boundary in the non-square QVGA layout, where it fits the 10 px row
    ''' pitch between top4 = 40 and top6 = 60.
    ''' </summary>
    Private Const cnKeypadTop5 As Integer = 50
    Private moFlags As ProgramFlags
    Private moOrient As Orient

#End Region '              Fields

#Region " Private Sub And Functions "

    ''' <summary>
    ''' Turns a released tap into a keypad action by hit-testing fixed rectangles. The ElseIf chain
    ''' is checked in order and the bounds are inclusive on both sides, so a tap exactly on a shared
    ''' edge goes to the earlier branch. For example, x = left1 and y = 5 selects digit 1, not 2.
    ''' </summary>
    Private Sub picNewKeypad_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewKeypad.MouseUp

        'allow mouse-move after first click.
        If mbNewKeypadDrag = True Then
            mbNewKeypadDrag = False
        Else
            ' left0..left4 bound the keypad columns and top0..top7 its rows. Each digit key spans
            ' two row bands (for example top0..top2), while each candidate button spans one band
            ' (for example top0..top1).
            Dim left0, left1, left2, left3, left4, top0, top1, top2, top3, top4, top5, top6, top7 As Integer
            'Coordinates of the clickable areas of the keypad
            If moOrient.QVGA = True Then
                If moOrient.Square = True Then
                    left0 = 0 : left1 = 14 : left2 = 28 : left3 = 42 : left4 = 54 : top0 = 0
                    top1 = 7 : top2 = 14 : top3 = 21 : top4 = 28 : top5 = 35 : top6 = 42 : top7 = 54
                Else
                    left0 = 0 : left1 = 20 : left2 = 40 : left3 = 60 : left4 = 80 : top0 = 0
                    top1 = 10 : top2 = 20 : top3 = 30 : top4 = 40 : top5 = cnKeypadTop5 : top6 = 60 : top7 = 80
                End If
            Else
                left0 = 0 : left1 = 40 : left2 = 80 : left3 = 120 : left4 = 160 : top0 = 0
                top1 = 20 : top2 = 40 : top3 = 60 : top4 = 80 : top5 = 100 : top6 = 120 : top7 = 160
            End If
            'Now check for a mouse-click on 1 of the 9 figure numbers, the center area, or the candidate area:
            If (e.X >= left0 And e.X <= left1 And e.Y >= top0 And e.Y <= top2) Then
                KeypadNumberClicked(1)
                If moFlags.EditCandidateMode Then
                    RefreshSuDokuApplication()
                End If
            ElseIf (e.X >= left1 And e.X <= left2 And e.Y >= top0 And e.Y <= top2) Then
                KeypadNumberClicked(2)
                If moFlags.EditCandidateMode Then
                    RefreshSuDokuApplication()
                End If
            ElseIf (e.X >= left2 And e.X <= left3 And e.Y >= top0 And e.Y <= top2) Then
                KeypadNumberClicked(3)
                If moFlags.EditCandidateMode Then
                    RefreshSuDokuApplication()
                End If

            ElseIf (e.X >= left0 And e.X <= left1 And e.Y >= top2 And e.Y <= top4) Then
                KeypadNumberClicked(4)
                If moFlags.EditCandidateMode Then
                    RefreshSuDokuApplication()
                End If
            ElseIf (e.X >= left1 And e.X <= left2 And e.Y >= top2 And e.Y <= top4) Then
                KeypadNumberClicked(5)
                If moFlags.EditCandidateMode Then
                    RefreshSuDokuApplication()
                End If
            ElseIf (e.X >= left2 And e.X <= left3 And e.Y >= top2 And e.Y <= top4) Then
                KeypadNumberClicked(6)
                If moFlags.EditCandidateMode Then
                    RefreshSuDokuApplication()
                End If

            ElseIf (e.X >= left0 And e.X <= left1 And e.Y >= top4 And e.Y <= top6) Then
                KeypadNumberClicked(7)
                If moFlags.EditCandidateMode Then
                    RefreshSuDokuApplication()
                End If
            ElseIf (e.X >= left1 And e.X <= left2 And e.Y >= top4 And e.Y <= top6) Then
                KeypadNumberClicked(8)
                If moFlags.EditCandidateMode Then
                    RefreshSuDokuApplication()
                End If
            ElseIf (e.X >= left2 And e.X <= left3 And e.Y >= top4 And e.Y <= top6) Then
                KeypadNumberClicked(9)
                If moFlags.EditCandidateMode Then
                    RefreshSuDokuApplication()
                End If

                'center
            ElseIf (e.X >= left1 And e.X <= left3 And e.Y >= top6 And e.Y <= top7) Then
                ClickClearCenter()
                'left
            ElseIf (e.X >= left0 And e.X <= left1 And e.Y >= top6 And e.Y <= top7) Then
                ClickClearLeft()

                'candidates 1
            ElseIf (e.X >= left3 And e.X <= left4 And e.Y >= top0 And e.Y <= top1 _
                            And Not moFlags.EditCandidateMode) Then
                ' The click sound plays only when the Sound setting equals this decoded constant;
                ' the same test guards each candidate and toggle branch, while digit and clear
                ' taps play no sound here.
                If SharedCode.Globals.Settings.Sound = StringCoding.TextDecoder.Decode("MQA=") Then
                    SharedCode.Globals.SoundPlayer.playSound(SharedCode.Globals.ClickSound)
                End If
                mnNewKeypadClicked = 1
                RefreshSuDokuApplication()
                'candidates 2
            ElseIf (e.X >= left3 And e.X <= left4 And e.Y >= top1 And e.Y <= top2 _
                            And Not moFlags.EditCandidateMode) Then
                If SharedCode.Globals.Settings.Sound = StringCoding.TextDecoder.Decode("MQA=") Then
                    SharedCode.Globals.SoundPlayer.playSound(SharedCode.Globals.ClickSound)
                End If
                mnNewKeypadClicked = 2
                RefreshSuDokuApplication()
                'candidates 3
            ElseIf (e.X >= left3 And e.X <= left4 And e.Y >= top2 And e.Y <= top3 _
                            And Not moFlags.EditCandidateMode) Then
                If SharedCode.Globals.Settings.Sound = StringCoding.TextDecoder.Decode("MQA=") Then
                    SharedCode.Globals.SoundPlayer.playSound(SharedCode.Globals.ClickSound)
                End If
                mnNewKeypadClicked = 3
                RefreshSuDokuApplication()
                'candidates 4
            ElseIf (e.X >= left3 And e.X <= left4 And e.Y >= top3 And e.Y <= top4 _
                            And Not moFlags.EditCandidateMode) Then
                If SharedCode.Globals.Settings.Sound = StringCoding.TextDecoder.Decode("MQA=") Then
                    SharedCode.Globals.SoundPlayer.playSound(SharedCode.Globals.ClickSound)
                End If
                mnNewKeypadClicked = 4
                RefreshSuDokuApplication()
                'candidates 5
            ElseIf (e.X >= left3 And e.X <= left4 And e.Y >= top4 And e.Y <= top5 _
                           And Not moFlags.EditCandidateMode) Then
                If SharedCode.Globals.Settings.Sound = StringCoding.TextDecoder.Decode("MQA=") Then
                    SharedCode.Globals.SoundPlayer.playSound(SharedCode.Globals.ClickSound)
                End If
                mnNewKeypadClicked = 5
                RefreshSuDokuApplication()
                'candidates 6
            ElseIf (e.X >= left3 And e.X <= left4 And e.Y >= top5 And e.Y <= top6 _
                            And Not moFlags.EditCandidateMode) Then
                If SharedCode.Globals.Settings.Sound = StringCoding.TextDecoder.Decode("MQA=") Then
                    SharedCode.Globals.SoundPlayer.playSound(SharedCode.Globals.ClickSound)
                End If
                mnNewKeypadClicked = 6
                RefreshSuDokuApplication()
                'toggle candidate edit mode
            ElseIf (e.X >= left3 And e.X <= left4 And e.Y >= top6 And e.Y <= top7) Then
                If SharedCode.Globals.Settings.Sound = StringCoding.TextDecoder.Decode("MQA=") Then
                    SharedCode.Globals.SoundPlayer.playSound(SharedCode.Globals.ClickSound)
                End If
                If Not moFlags.EditCandidateMode Then
                    moFlags.EditCandidateMode = True
                Else
                    moFlags.EditCandidateMode = False
                End If
                mbCandidateModeChanged = False
                RefreshSuDokuApplication()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Captures the press point and the keypad's current Left/Top and re-arms click handling by
    ''' clearing the drag flag, so MouseUp treats the release as a tap unless the flag is set before
    ''' then.
    ''' </summary>
    Private Sub picNewKeypad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewKeypad.MouseDown
        'allow mouse-move after first click.
        mbNewKeypadDrag = False
        mnNewKeypadMouseX = e.X
        mnNewKeypadMouseY = e.Y
        mnNewKeypadLeftOld = picNewKeypad.Left
        mnNewKeypadTopOld = picNewKeypad.Top
    End Sub

    ''' <summary>
    ''' Returns the number (1-9) of the 3x3 block that holds a 1-based row and column. The column
    ''' block chooses 1, 4 or 7, and the row block adds 0, 1 or 2. For example, row 5 and column 8
    ''' give 8. Any index outside 1..9 matches no Case and returns 0.
    ''' </summary>
    Private Function GetField3x3(ByVal mnRowS As Integer, ByVal mnColS As Integer) As Integer
        Dim pressedKey As Integer
        'Relationship between actual keypad and the result:
        '     1  4  7
        '     2  5  8
        '     3  6  9
        Select Case mnColS
            Case 1, 2, 3
                Select Case mnRowS
                    Case 1, 2, 3
                        pressedKey = 1
                    Case 4, 5, 6
                        pressedKey = 2
                    Case 7, 8, 9
                        pressedKey = 3
                End Select
            Case 4, 5, 6
                Select Case mnRowS
                    Case 1, 2, 3
                        pressedKey = 4
                    Case 4, 5, 6
                        pressedKey = 5
                    Case 7, 8, 9
                        pressedKey = 6
                End Select
            Case 7, 8, 9
                Select Case mnRowS
                    Case 1, 2, 3
                        pressedKey = 7
                    Case 4, 5, 6
                        pressedKey = 8
                    Case 7, 8, 9
                        pressedKey = 9
                End Select
        End Select
        Return pressedKey
    End Function


    ''' <summary>
    ''' Walks every cell in column-major order, with column and row running 1..9. Empty cells go to
    ''' EmptyFindCandidate. For each filled cell it computes a pixel origin, runs
    ''' HighlightSudokuGridCell and then draws the cell image chosen by its value and highlight
    ''' entry. Do...Loop Until runs the body before testing, so 10 is the first value that stops
    ''' each loop.
    ''' </summary>
    Private Sub RefreshSuDokuGridAfterFindCandidates()

        mnLoopCol = 1
        Do 'col
            mnLoopRow = 1
            Do 'row
                Dim mnCipher As Integer
                mnCipher = elSuDokuGrid(mnLoopCol, mnLoopRow)
                If mnCipher = 0 Then
                    EmptyFindCandidate(mnLoopCol, mnLoopRow)
                Else
                    ' The origin is the cell's index times mnButtonWidth plus a block gap. QVGA
                    ' adds 0, 1 or 2 px per 3x3 block, and other layouts add 3, 5 or 7 px. For
                    ' example, non-QVGA column 5 gives 4 * mnButtonWidth + 5.
                    mnSuDokuBorder = (mnLoopCol - 1) * mnButtonWidth
                    mnSuDokuBorderTop = (mnLoopRow - 1) * mnButtonWidth

                    If moOrient.QVGA = True Then
                        Select Case mnLoopCol
                            Case 4, 5, 6
                                mnSuDokuBorder += 1
                            Case 7, 8, 9
                                mnSuDokuBorder += 2
                        End Select
                        'vertical 3x3 blocks:
                        Select Case mnLoopRow
                            Case 4, 5, 6
                                mnSuDokuBorderTop += 1
                            Case 7, 8, 9
                                mnSuDokuBorderTop += 2
                        End Select
                    Else
                        Select Case mnLoopCol
                            Case 1 To 3
                                mnSuDokuBorder += 3
                            Case 4 To 6
                                mnSuDokuBorder += 5
                            Case 7 To 9
                                mnSuDokuBorder += 7
                        End Select
                        'vertical 3x3 blocks:
                        Select Case mnLoopRow
                            Case 1 To 3
                                mnSuDokuBorderTop += 3
                            Case 4 To 6
                                mnSuDokuBorderTop += 5
                            Case 7 To 9
                                mnSuDokuBorderTop += 7
                        End Select
                    End If
                    ' Called before the draw below, whose second image index reads
                    ' mnColRowHighlight for this same cell.
                    HighlightSudokuGridCell(mnLoopCol, mnLoopRow)
                    'Reprint highlighted cell
                    If moOrient.QVGA = True Then
                        If moOrient.Square = True Then
                            OriginalSuDokuGridGraphics.DrawImage(SuDokuGridBitmap( _
                                        elSuDokuGrid(mnLoopCol, mnLoopRow), _
                                        CInt(mnColRowHighlight(mnLoopCol, mnLoopRow))), _
                                        New Rectangle(mnSuDokuBorder + 2, mnSuDokuBorderTop + 2, 17, 17), _
                                        0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
                        Else
                            OriginalSuDokuGridGraphics.DrawImage(SuDokuGridBitmap( _
                                        elSuDokuGrid(mnLoopCol, mnLoopRow), _
                                        CInt(mnColRowHighlight(mnLoopCol, mnLoopRow))), _
                                        New Rectangle(mnSuDokuBorder + 1, mnSuDokuBorderTop + 1, 25, 25), _
                                        0, 0, 25, 25, GraphicsUnit.Pixel, _MainImageAdjust)
                        End If
                    Else
                        OriginalSuDokuGridGraphics.DrawImage(SuDokuGridBitmap( _
                        elSuDokuGrid(mnLoopCol, mnLoopRow), _
                        CInt(mnColRowHighlight(mnLoopCol, mnLoopRow))), _
                        New Rectangle(mnSuDokuBorder + 2, mnSuDokuBorderTop + 2, 51, 51), _
                        0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
                    End If

                End If
                mnLoopRow = mnLoopRow + 1
            Loop Until mnLoopRow = 10
            mnLoopCol = mnLoopCol + 1
        Loop Until mnLoopCol = 10
        ' The buffer is assigned to the picture box once, after the full 9x9 pass rather than per
        ' cell.
        picSuDokuGrid.Image = bmpBufferSuDokuGrid

    End Sub

    ''' <summary>
    ''' Frames the selected cell at (gnSuDokuCol, gnSuDokuRow), using the same index times
    ''' mnButtonWidth stepping as the grid plus BoxGapOffset for the block gaps. It does nothing
    ''' when RefreshSuDokuActiveCellLegal returns False.
    ''' </summary>
    Private Sub RefreshSuDokuActiveCell()
        If RefreshSuDokuActiveCellLegal() = False Then Exit Sub

        'this is the border of the square at position gnSuDokuCol, gnSuDokuRow
        If moOrient.QVGA = True Then
            If moOrient.Square = True Then
                OriginalSuDokuGridGraphics.DrawRectangle(ActiveCellRectangleBorderPen, _
                    (gnSuDokuCol - 1) * mnButtonWidth + 1 + BoxGapOffset(gnSuDokuCol), (gnSuDokuRow - 1) * mnButtonWidth + 1 + BoxGapOffset(gnSuDokuRow), mnButtonWidth, mnButtonWidth)
            Else '320x480
                OriginalSuDokuGridGraphics.DrawRectangle(ActiveCellRectangleBorderPen, _
                     (gnSuDokuCol - 1) * mnButtonWidth + 1 + BoxGapOffset(gnSuDokuCol), (gnSuDokuRow - 1) * mnButtonWidth + 1 + BoxGapOffset(gnSuDokuRow), mnButtonWidth - 2, mnButtonWidth - 2)
            End If
        Else
            ' The non-QVGA layout draws two nested rectangles, the second 1 px further in and 2 px
            ' smaller, giving a border two pixels thick.
            OriginalSuDokuGridGraphics.DrawRectangle(ActiveCellRectangleBorderPen, _
                            (gnSuDokuCol - 1) * mnButtonWidth + 4 + BoxGapOffset(gnSuDokuCol), (gnSuDokuRow - 1) * mnButtonWidth + 4 + BoxGapOffset(gnSuDokuRow), mnButtonWidth - 0, mnButtonWidth - 0)
            OriginalSuDokuGridGraphics.DrawRectangle(ActiveCellRectangleBorderPen, _
                    (gnSuDokuCol - 1) * mnButtonWidth + 5 + BoxGapOffset(gnSuDokuCol), (gnSuDokuRow - 1) * mnButtonWidth + 5 + BoxGapOffset(gnSuDokuRow), mnButtonWidth - 2, mnButtonWidth - 2)
        End If

        picSuDokuGrid.Image = bmpBufferSuDokuGrid

    End Sub


    ''' <summary>
    ''' Extra pixels to add for the gaps between 3x3 blocks at a 1-based row or column index: 0, 1
    ''' or 2 in QVGA and 0, 2 or 4 otherwise. For example, non-QVGA index 7 gives 4. Indices outside
    ''' 1..9 give 0.
    ''' </summary>
    Private Function BoxGapOffset(ByVal mnIndexS As Integer) As Integer
        Dim gapOffset As Integer
        Select Case mnIndexS
            Case 1, 2, 3
                If moOrient.QVGA = True Then
                    gapOffset = 0
                Else
                    gapOffset = 0
                End If
            Case 4, 5, 6
                If moOrient.QVGA = True Then
                    gapOffset = 1
                Else
                    gapOffset = 2
                End If
            Case 7, 8, 9
                If moOrient.QVGA = True Then
                    gapOffset = 2
                Else
                    gapOffset = 4
                End If
        End Select
        Return gapOffset
    End Function

    ''' <summary>
    ''' Paints the keypad buffer and then the nine digit keys, placed row by row to match the hit
    ''' areas in MouseUp. The candidate view mnNewKeypadClicked selects the key images in every
    ''' layout except square QVGA.
    ''' </summary>
    Private Sub DrawNewKeypad()
        'draw Keypad
        If moOrient.QVGA = True Then
            If moOrient.Square = True Then
                NewKeypadGraphics.DrawImage(bmpBufferKeypad, 43, 43)
            Else
                NewKeypadGraphics.DrawImage(bmpBufferKeypad, 61, 61)
            End If
        Else
            NewKeypadGraphics.DrawImage(bmpBufferKeypad, 122, 122)
        End If

        If moOrient.QVGA = True Then
            If moOrient.Square = True Then
                ' Square QVGA takes a 24 px source from (1, 1) and shrinks it to 19 px on a 14 px
                ' pitch, so neighbouring keys overlap by 5 px. It always uses view column 0.
                NewKeypadGraphics.DrawImage(KeypadImages(1, 0), New Rectangle(2, 2, 19, 19), 1, 1, 24, 24, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(2, 0), New Rectangle(16, 2, 19, 19), 1, 1, 24, 24, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(3, 0), New Rectangle(30, 2, 19, 19), 1, 1, 24, 24, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(4, 0), New Rectangle(2, 16, 19, 19), 1, 1, 24, 24, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(5, 0), New Rectangle(16, 16, 19, 19), 1, 1, 24, 24, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(6, 0), New Rectangle(30, 16, 19, 19), 1, 1, 24, 24, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(7, 0), New Rectangle(2, 30, 19, 19), 1, 1, 24, 24, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(8, 0), New Rectangle(16, 30, 19, 19), 1, 1, 24, 24, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(9, 0), New Rectangle(30, 30, 19, 19), 1, 1, 24, 24, GraphicsUnit.Pixel, _MainImageAdjust)
            Else
                ' Other QVGA layouts copy 17 px images unscaled on a 20 px pitch.
                NewKeypadGraphics.DrawImage(KeypadImages(1, mnNewKeypadClicked), New Rectangle(2, 2, 17, 17), 0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(2, mnNewKeypadClicked), New Rectangle(22, 2, 17, 17), 0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(3, mnNewKeypadClicked), New Rectangle(42, 2, 17, 17), 0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(4, mnNewKeypadClicked), New Rectangle(2, 22, 17, 17), 0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(5, mnNewKeypadClicked), New Rectangle(22, 22, 17, 17), 0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(6, mnNewKeypadClicked), New Rectangle(42, 22, 17, 17), 0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(7, mnNewKeypadClicked), New Rectangle(2, 42, 17, 17), 0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(8, mnNewKeypadClicked), New Rectangle(22, 42, 17, 17), 0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
                NewKeypadGraphics.DrawImage(KeypadImages(9, mnNewKeypadClicked), New Rectangle(42, 42, 17, 17), 0, 0, 17, 17, GraphicsUnit.Pixel, _MainImageAdjust)
            End If
        Else
            ' The non-QVGA layout shrinks 51 px key images to 34 px on a 40 px pitch.
            NewKeypadGraphics.DrawImage(KeypadImages(1, mnNewKeypadClicked), New Rectangle(4, 4, 34, 34), 0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
            NewKeypadGraphics.DrawImage(KeypadImages(2, mnNewKeypadClicked), New Rectangle(44, 4, 34, 34), 0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
            NewKeypadGraphics.DrawImage(KeypadImages(3, mnNewKeypadClicked), New Rectangle(84, 4, 34, 34), 0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
            NewKeypadGraphics.DrawImage(KeypadImages(4, mnNewKeypadClicked), New Rectangle(4, 44, 34, 34), 0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
            NewKeypadGraphics.DrawImage(KeypadImages(5, mnNewKeypadClicked), New Rectangle(44, 44, 34, 34), 0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
            NewKeypadGraphics.DrawImage(KeypadImages(6, mnNewKeypadClicked), New Rectangle(84, 44, 34, 34), 0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
            NewKeypadGraphics.DrawImage(KeypadImages(7, mnNewKeypadClicked), New Rectangle(4, 84, 34, 34), 0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
            NewKeypadGraphics.DrawImage(KeypadImages(8, mnNewKeypadClicked), New Rectangle(44, 84, 34, 34), 0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
            NewKeypadGraphics.DrawImage(KeypadImages(9, mnNewKeypadClicked), New Rectangle(84, 84, 34, 34), 0, 0, 51, 51, GraphicsUnit.Pixel, _MainImageAdjust)
        End If
    End Sub

    ''' <summary>
    ''' Copies one mark from a horizontal strip image onto the given Graphics at (PosX, PosY). "Red"
    ''' selects RedMark and any other string selects BlueMark. bevelpos is 1-based and picks the
    ''' frame, stepping by mark size plus one pixel. For example, in the non-QVGA layout bevelpos 3
    ''' reads a 12x12 area starting at x = 26.
    ''' </summary>
    Private Sub DrawMark(ByVal bevelpos As Integer, ByVal graphic As Graphics, ByVal PosX As Integer, ByVal PosY As Integer, ByVal cColor As String)
        Dim markBitmap As Bitmap
        Select Case cColor
            Case "Red"
                markBitmap = CType(RedMark, Bitmap)
            Case Else
                markBitmap = CType(BlueMark, Bitmap)
        End Select
        If moOrient.QVGA = True Then
            If moOrient.Square = True Then
                graphic.DrawImage(markBitmap, New Rectangle(PosX, PosY, 5, 5), (bevelpos - 1) * 6, 0, 5, 5, GraphicsUnit.Pixel, _MainImageAdjust)
            Else
                graphic.DrawImage(markBitmap, New Rectangle(PosX, PosY, 7, 7), (bevelpos - 1) * 8, 0, 7, 7, GraphicsUnit.Pixel, _MainImageAdjust)
            End If
        Else
            graphic.DrawImage(markBitmap, New Rectangle(PosX, PosY, 12, 12), (bevelpos - 1) * 13, 0, 12, 12, GraphicsUnit.Pixel, _MainImageAdjust)
        End If
    End Sub


    ''' <summary>
    ''' Restores the candidates and then the grid from the backup, and only after both calls shows
    ''' the keypad and redraws the active-cell frame.
    ''' </summary>
    Private Sub SwitchBackToStandardMode()
        OriginalCandidatesFromSuDokuGrid()
        ActualSuDokuGridFromBackupSuDokuGrid()
        picNewKeypad.Visible = True
        RefreshSuDokuActiveCell()
    End Sub

#End Region '               Private Sub And Functions

End Class
End Namespace
