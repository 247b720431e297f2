' Draws a 9-by-9 digit grid into an off-screen bitmap and runs a floating keypad that can be
' dragged or tapped. MouseDown records the grab point, MouseMove drags the keypad once the pointer
' leaves a 3-pixel dead zone, and MouseUp either ends a drag or hit-tests the tap against zones
' sized for one of three layouts chosen by screenShape (QVGA square, other QVGA, larger). A tap
' goes to EnterDigit, ConfirmCell, ClearSelectedCell, a colour choice or the candidate-mode
' toggle, and most of these are followed by RefreshKeypad. DrawGridCells and DrawSelectionSquare
' paint onto gridBuffer through gridGraphics and hand the bitmap back to picKakuroGrid.
' generateEditCellImage paints the active cell's candidate marks onto keypadGraphics.
Imports System.Drawing.Imaging

Namespace BrainSchool
Partial Public Class frmKakuro
    Inherits GameForm(Of frmKakuro)

#Region " Variables etc "

    Private dragStartX As Integer ' Mouse down co-ords
    Private keypadDragged As Boolean ' Has moved while mouse down
    Private keypadStartLeft As Integer ' Keypad offset
    ''' <summary>
    ''' Shared ImageAttributes passed to every slice drawn from digitImages and blueMarks, on both
    ''' the grid and the keypad.
    ''' </summary>
    Private transparentKey As ImageAttributes
    Private keypadStartTop As Integer
    Private dragStartY As Integer
    ''' <summary>
    ''' Brush that fills the square of each candidate whose candidateMarks entry is 1.
    ''' </summary>
    Private noteBrush As SolidBrush
    ''' <summary>
    ''' Base image for the candidate view, drawn before any note squares or marks.
    ''' </summary>
    Private candidateCentre As Image
    Private drawCol As Integer ' x loop-variable for array-row
    Private drawRow As Integer ' y loop-variable for array-col
    Private keypadGraphics As Graphics
    ''' <summary>
    ''' Horizontal strip of nine mark glyphs that generateEditCellImage cuts at a fixed stride for
    ''' each layout.
    ''' </summary>
    Private blueMarks As Image
    Private activeCol As Integer ' Selected box co-ords
    Private activeRow As Integer
    ''' <summary>
    ''' Set to 1 through 6 by the keypad's colour buttons.
    ''' </summary>
    Private chosenColour As Integer
    ''' <summary>
    ''' Per-cell byte used as the second index into digitImages when a digit is drawn.
    ''' </summary>
    Private cellColours(,) As Byte
    ''' <summary>
    ''' Indexed by (cell value, colour byte), so it must cover every value and colour byte that
    ''' DrawGridCells can meet.
    ''' </summary>
    Private digitImages(,) As Image
    ''' <summary>
    ''' Indexed (col, row, digit) with digit 1 to 9; a value of 1 means that candidate note is set.
    ''' </summary>
    Private candidateMarks(,,) As Byte
    ''' <summary>
    ''' A 0 marks an empty cell; DrawGridCells reads indices 1 to 9 on both axes.
    ''' </summary>
    Private cellValues(,) As Integer
    Private drawLeft As Integer ' x pixel offset on screen
    Private drawTop As Integer ' y pixel offset on screen
    Private gridClickActive As Boolean
    ''' <summary>
    ''' Counter for CountTickAndCollect; Mod works on the Double directly.
    ''' </summary>
    Private tickCount As Double
    Private selectionPen As Pen
    Private gridGraphics As Graphics
    Private gridBuffer As Image
    ''' <summary>
    ''' Pixel pitch of one cell, used to turn 1-based cell indices into pixel offsets.
    ''' </summary>
    Private gridCellSize As Integer ' Image resolution per dimension
    Private Const SeedRange As Integer = 50
    ''' <summary>
    ''' While True, DrawGridCells returns at once and leaves gridBuffer and the picture box as they
    ''' are.
    ''' </summary>
    Private gridFrozen As Boolean
    Private gameFlags As ProgramFlags
    ''' <summary>
    ''' Its QVGA and Square flags choose one of three hard-coded pixel layouts for every drawing and
    ''' hit-test routine here.
    ''' </summary>
    Private screenShape As Orient

    Friend WithEvents picKakuroGrid As PictureBox
    Friend WithEvents picNewKeypad As PictureBox

    ''' <summary>
    ''' Paints the active cell's candidate view in three layers: the centre image, then a filled
    ''' square for each set candidate, then the nine glyphs. Later draws cover earlier ones, so the
    ''' glyphs stay visible on top of the filled squares. It reads activeCol and activeRow, so those
    ''' must point at a valid cell first.
    ''' </summary>
    Private Sub generateEditCellImage()


        If screenShape.QVGA Then

            If screenShape.Square Then
                keypadGraphics.DrawImage(candidateCentre, 43, 43)
            Else
                keypadGraphics.DrawImage(candidateCentre, 61, 61)
            End If
        Else
            keypadGraphics.DrawImage(candidateCentre, 122, 122)
        End If
        ' Draw filled notes
        If screenShape.QVGA Then
            If screenShape.Square Then
                ' Notes are laid out 3 by 3 in digit order, 1 to 3 across the top row. In this
                ' layout the pitch is 14 with 13-pixel squares, so digit 5 fills (15,15).
                If candidateMarks(activeCol, activeRow, 1) = 1 Then keypadGraphics.FillRectangle(noteBrush, 1, 1, 13, 13)
                If candidateMarks(activeCol, activeRow, 2) = 1 Then keypadGraphics.FillRectangle(noteBrush, 15, 1, 13, 13)
                If candidateMarks(activeCol, activeRow, 3) = 1 Then keypadGraphics.FillRectangle(noteBrush, 29, 1, 13, 13)
                If candidateMarks(activeCol, activeRow, 4) = 1 Then keypadGraphics.FillRectangle(noteBrush, 1, 15, 13, 13)
                If candidateMarks(activeCol, activeRow, 5) = 1 Then keypadGraphics.FillRectangle(noteBrush, 15, 15, 13, 13)
                If candidateMarks(activeCol, activeRow, 6) = 1 Then keypadGraphics.FillRectangle(noteBrush, 29, 15, 13, 13)
                If candidateMarks(activeCol, activeRow, 7) = 1 Then keypadGraphics.FillRectangle(noteBrush, 1, 29, 13, 13)
                If candidateMarks(activeCol, activeRow, 8) = 1 Then keypadGraphics.FillRectangle(noteBrush, 15, 29, 13, 13)
                If candidateMarks(activeCol, activeRow, 9) = 1 Then keypadGraphics.FillRectangle(noteBrush, 29, 29, 13, 13)
            Else
                If candidateMarks(activeCol, activeRow, 1) = 1 Then keypadGraphics.FillRectangle(noteBrush, 2, 2, 17, 17)
                If candidateMarks(activeCol, activeRow, 2) = 1 Then keypadGraphics.FillRectangle(noteBrush, 22, 2, 17, 17)
                If candidateMarks(activeCol, activeRow, 3) = 1 Then keypadGraphics.FillRectangle(noteBrush, 42, 2, 17, 17)
                If candidateMarks(activeCol, activeRow, 4) = 1 Then keypadGraphics.FillRectangle(noteBrush, 2, 22, 17, 17)
                If candidateMarks(activeCol, activeRow, 5) = 1 Then keypadGraphics.FillRectangle(noteBrush, 22, 22, 17, 17)
                If candidateMarks(activeCol, activeRow, 6) = 1 Then keypadGraphics.FillRectangle(noteBrush, 42, 22, 17, 17)
                If candidateMarks(activeCol, activeRow, 7) = 1 Then keypadGraphics.FillRectangle(noteBrush, 2, 42, 17, 17)
                If candidateMarks(activeCol, activeRow, 8) = 1 Then keypadGraphics.FillRectangle(noteBrush, 22, 42, 17, 17)
                If candidateMarks(activeCol, activeRow, 9) = 1 Then keypadGraphics.FillRectangle(noteBrush, 42, 42, 17, 17)
            End If

        Else
            If candidateMarks(activeCol, activeRow, 1) = 1 Then keypadGraphics.FillRectangle(noteBrush, 4, 4, 34, 34)
            If candidateMarks(activeCol, activeRow, 2) = 1 Then keypadGraphics.FillRectangle(noteBrush, 44, 4, 34, 34)
            If candidateMarks(activeCol, activeRow, 3) = 1 Then keypadGraphics.FillRectangle(noteBrush, 84, 4, 34, 34)
            If candidateMarks(activeCol, activeRow, 4) = 1 Then keypadGraphics.FillRectangle(noteBrush, 4, 44, 34, 34)
            If candidateMarks(activeCol, activeRow, 5) = 1 Then keypadGraphics.FillRectangle(noteBrush, 44, 44, 34, 34)
            If candidateMarks(activeCol, activeRow, 6) = 1 Then keypadGraphics.FillRectangle(noteBrush, 84, 44, 34, 34)
            If candidateMarks(activeCol, activeRow, 7) = 1 Then keypadGraphics.FillRectangle(noteBrush, 4, 84, 34, 34)
            If candidateMarks(activeCol, activeRow, 8) = 1 Then keypadGraphics.FillRectangle(noteBrush, 44, 84, 34, 34)
            If candidateMarks(activeCol, activeRow, 9) = 1 Then keypadGraphics.FillRectangle(noteBrush, 84, 84, 34, 34)
        End If


        If screenShape.QVGA Then
            If screenShape.Square Then
                ' Glyph n is cut from blueMarks at x = (n - 1) * 6 and placed 4 pixels inside its
                ' note square; digit 9 comes from x 48 and lands at (33,33).
                keypadGraphics.DrawImage(blueMarks, New Rectangle(5, 5, 5, 5), 0, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(19, 5, 5, 5), 6, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(33, 5, 5, 5), 12, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(5, 19, 5, 5), 18, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(19, 19, 5, 5), 24, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(33, 19, 5, 5), 30, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(5, 33, 5, 5), 36, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(19, 33, 5, 5), 42, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(33, 33, 5, 5), 48, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
            Else
                ' Stride 8 with 7-pixel glyphs. Digit 5 is cut from x 32 and placed at (27,27),
                ' which is 5 pixels inside its square at (22,22).
                keypadGraphics.DrawImage(blueMarks, New Rectangle(7, 7, 7, 7), 0, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(27, 7, 7, 7), 8, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(47, 7, 7, 7), 16, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(7, 27, 7, 7), 24, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(27, 27, 7, 7), 32, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(47, 27, 7, 7), 40, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(7, 47, 7, 7), 48, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(27, 47, 7, 7), 56, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                keypadGraphics.DrawImage(blueMarks, New Rectangle(47, 47, 7, 7), 64, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
            End If
        Else

            ' Stride 13 with 12-pixel glyphs, each placed 10 pixels inside its 34-pixel square.
            ' Digit 4 is cut from x 39 and placed at (14,54).
            keypadGraphics.DrawImage(blueMarks, New Rectangle(14, 14, 12, 12), 0, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            keypadGraphics.DrawImage(blueMarks, New Rectangle(54, 14, 12, 12), 13, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            keypadGraphics.DrawImage(blueMarks, New Rectangle(94, 14, 12, 12), 26, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)

            keypadGraphics.DrawImage(blueMarks, New Rectangle(14, 54, 12, 12), 39, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            keypadGraphics.DrawImage(blueMarks, New Rectangle(54, 54, 12, 12), 52, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            keypadGraphics.DrawImage(blueMarks, New Rectangle(94, 54, 12, 12), 65, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)

            keypadGraphics.DrawImage(blueMarks, New Rectangle(14, 94, 12, 12), 78, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            keypadGraphics.DrawImage(blueMarks, New Rectangle(54, 94, 12, 12), 91, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            keypadGraphics.DrawImage(blueMarks, New Rectangle(94, 94, 12, 12), 104, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)

        End If

    End Sub

    Private Sub picNewKeypad_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewKeypad.MouseMove
        ' Dragging happens only with the left button held and only when the game allows the keypad
        ' to be moved.
        If gameFlags.KeypadIsDraggable And e.Button = MouseButtons.Left Then
            ' Moves of 3 pixels or less on both axes are treated as tap jitter, so a tap is not
            ' mistaken for a drag. e.X and e.Y are relative to the keypad, which moves with each
            ' step. Keeping dragStartX and dragStartY unchanged therefore keeps the original grab
            ' point under the pointer.
            If Math.Abs(CInt((e.X - dragStartX))) > 3 Or Math.Abs(CInt((e.Y - dragStartY))) > 3 Then
                picNewKeypad.Left += e.X - dragStartX
                picNewKeypad.Top += e.Y - dragStartY
                ' Tells MouseUp to treat the coming release as the end of a drag, not as a tap.
                keypadDragged = True
            End If

        End If


    End Sub

#End Region

#Region " The New Hard Keypad "

    ''' <summary>
    ''' Hit-tests a tap against a zone map. Digits 1 to 9 sit in a 3-by-3 block over Xc0..Xc3, and
    ''' each digit row is two Y steps tall. The bottom band Yc6..Yc7 holds clear at the left and
    ''' confirm across the middle. The right column Xc3..Xc4 holds six one-step colour bands above
    ''' the mode toggle. Example, larger layout: a tap at (50,30) has X in 40..80 and Y in 0..40, so
    ''' it enters digit 2.
    ''' </summary>
    Private Sub picNewKeypad_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewKeypad.MouseUp
        Dim Xc0 As Integer ' Left co-ords
        Dim Xc1 As Integer
        Dim Xc2 As Integer
        Dim Xc3 As Integer
        Dim Xc4 As Integer

        Dim Yc0 As Integer ' Top co-ords
        Dim Yc1 As Integer
        Dim Yc2 As Integer
        Dim Yc3 As Integer
        Dim Yc4 As Integer
        Dim Yc5 As Integer
        Dim Yc6 As Integer
        Dim Yc7 As Integer


        ' A release that ends a drag does nothing else, and clearing the flag lets the next tap
        ' count.
        If keypadDragged = True Then
            keypadDragged = False
            Exit Sub
        End If

        If screenShape.QVGA Then
            If screenShape.Square Then
                Xc0 = 0
                Xc1 = 14
                Xc2 = 28
                Xc3 = 42
                Xc4 = 54

                Yc0 = 0
                Yc1 = 7
                Yc2 = 14
                Yc3 = 21
                Yc4 = 28
                Yc5 = 35
                Yc6 = 42
                Yc7 = 54
            Else
                Xc0 = 0
                Xc1 = 20
                Xc2 = 40
                Xc3 = 60
                Xc4 = 80

                Yc0 = 0
                Yc1 = 10
                Yc2 = 20
                Yc3 = 30
                Yc4 = 40
                Yc5 = 50
                Yc6 = 60
                Yc7 = 80
            End If
        Else
            Xc0 = 0
            Xc1 = 40
            Xc2 = 80
            Xc3 = 120
            Xc4 = 160

            Yc0 = 0
            Yc1 = 20
            Yc2 = 40
            Yc3 = 60
            Yc4 = 80
            Yc5 = 100
            Yc6 = 120
            Yc7 = 160
        End If

        ' Both ends of every range are inclusive, so a tap on a shared edge takes the first
        ' matching branch. At (40,10) in the larger layout, digit 1 wins over digit 2.
        If e.X >= Xc0 And e.X <= Xc1 And e.Y >= Yc0 And e.Y <= Yc2 Then
            EnterDigit(1)
            ' The keypad is redrawn after a digit only in candidate mode, so the changed notes
            ' become visible there.
            If gameFlags.EditCandidateMode Then RefreshKeypad()
        ElseIf e.X >= Xc1 And e.X <= Xc2 And e.Y >= Yc0 And e.Y <= Yc2 Then
            EnterDigit(2)
            If gameFlags.EditCandidateMode Then RefreshKeypad()
        ElseIf e.X >= Xc2 And e.X <= Xc3 And e.Y >= Yc0 And e.Y <= Yc2 Then
            EnterDigit(3)
            If gameFlags.EditCandidateMode Then RefreshKeypad()

        ElseIf e.X >= Xc0 And e.X <= Xc1 And e.Y >= Yc2 And e.Y <= Yc4 Then
            EnterDigit(4)
            If gameFlags.EditCandidateMode Then RefreshKeypad()
        ElseIf e.X >= Xc1 And e.X <= Xc2 And e.Y >= Yc2 And e.Y <= Yc4 Then
            EnterDigit(5)
            If gameFlags.EditCandidateMode Then RefreshKeypad()
        ElseIf e.X >= Xc2 And e.X <= Xc3 And e.Y >= Yc2 And e.Y <= Yc4 Then
            EnterDigit(6)
            If gameFlags.EditCandidateMode Then RefreshKeypad()

        ElseIf e.X >= Xc0 And e.X <= Xc1 And e.Y >= Yc4 And e.Y <= Yc6 Then
            EnterDigit(7)
            If gameFlags.EditCandidateMode Then RefreshKeypad()
        ElseIf e.X >= Xc1 And e.X <= Xc2 And e.Y >= Yc4 And e.Y <= Yc6 Then
            EnterDigit(8)
            If gameFlags.EditCandidateMode Then RefreshKeypad()
        ElseIf e.X >= Xc2 And e.X <= Xc3 And e.Y >= Yc4 And e.Y <= Yc6 Then
            EnterDigit(9)
            If gameFlags.EditCandidateMode Then RefreshKeypad()

        ElseIf e.X >= Xc1 And e.X <= Xc3 And e.Y >= Yc6 And e.Y <= Yc7 Then
            ' Confirm covers two columns, Xc1 to Xc3, of the bottom band.
            ConfirmCell()
        ElseIf e.X >= Xc0 And e.X <= Xc1 And e.Y >= Yc6 And e.Y <= Yc7 Then
            ClearSelectedCell()

        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc0 And e.Y <= Yc1 And gameFlags.EditCandidateMode = False Then ' Top Right
            ' The click sound plays only when the option string is exactly "On".
            If Imaging.AppState.ProgramOptions.SoundsEnabled = "On" Then

                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            chosenColour = 1
            RefreshKeypad()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc1 And e.Y <= Yc2 And gameFlags.EditCandidateMode = False Then
            If Imaging.AppState.ProgramOptions.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            chosenColour = 2
            RefreshKeypad()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc2 And e.Y <= Yc3 And gameFlags.EditCandidateMode = False Then
            If Imaging.AppState.ProgramOptions.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            chosenColour = 3
            RefreshKeypad()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc3 And e.Y <= Yc4 And gameFlags.EditCandidateMode = False Then
            If Imaging.AppState.ProgramOptions.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            chosenColour = 4
            RefreshKeypad()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc4 And e.Y <= Yc5 And gameFlags.EditCandidateMode = False Then
            If Imaging.AppState.ProgramOptions.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            chosenColour = 5
            RefreshKeypad()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc5 And e.Y <= Yc6 And gameFlags.EditCandidateMode = False Then
            If Imaging.AppState.ProgramOptions.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            chosenColour = 6
            RefreshKeypad()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc6 And e.Y <= Yc7 Then
            If gameFlags.EditCandidateMode = False Then
                gameFlags.EditCandidateMode = True
            Else
                gameFlags.EditCandidateMode = False
            End If
            gridClickActive = False
            RefreshKeypad()
        End If

    End Sub

#End Region

#Region " The New PictureBox Keypad Code "

    ' P/Box routine for keypad
    Private Sub picNewKeypad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewKeypad.MouseDown

        ' Each press starts as a possible tap. The grab point is kept relative to the keypad, and
        ' MouseMove measures movement against it.
        keypadDragged = False

        dragStartX = e.X
        dragStartY = e.Y

        ' Also records where the keypad sat when the press began.
        keypadStartLeft = picNewKeypad.Left
        keypadStartTop = picNewKeypad.Top

    End Sub
#End Region

    ''' <summary>
    ''' Moving the form marks the grid for a full refresh and clears gridClickActive.
    ''' </summary>
    Private Sub frmKakuro_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only raises flags; no redraw happens in this handler.
        gameFlags.GridNeedsARefresh = True
        gridClickActive = False
    End Sub

    ''' <summary>
    ''' Forces a full garbage collection on every tenth call, for example calls 10, 20 and 30.
    ''' </summary>
    Private Sub CountTickAndCollect()
        tickCount += 1
        If tickCount Mod 10 = 0 Then
            GC.Collect()
        End If
    End Sub

    ''' <summary>
    ''' Walks the grid column by column, rows 1 to 9 inside columns 1 to 9. Because drawCol and
    ''' drawRow are fields, both hold 10 once it finishes. Empty cells are delegated; filled cells
    ''' get a frame and then a digit image on gridBuffer.
    ''' </summary>
    Private Sub DrawGridCells()

        If gridFrozen = True Then
            Exit Sub
        End If

        drawCol = 1
        Do
            drawRow = 1
            Do
                Dim p As Integer = cellValues(drawCol, drawRow)
                ' p is an Integer, so comparing it with Nothing is the same as testing p = 0.
                ' Cells whose cellValues entry is 0 are handed to DrawEmptyCell instead of being
                ' drawn from digitImages.
                If p = Nothing Then
                    DrawEmptyCell((drawCol), (drawRow))
                Else
                    ' Top-left pixel of the cell. For example, column 3 with a gridCellSize of 20
                    ' gives 40.
                    drawLeft = (drawCol - 1) * gridCellSize
                    drawTop = (drawRow - 1) * gridCellSize

                    ' The frame is drawn before the digit so the digit image lies over it.
                    DrawDigitFrame(drawCol, drawRow)

                    If screenShape.QVGA Then
                        If screenShape.Square Then
                            ' The image is picked by the cell's cellValues value and its
                            ' cellColours byte. Both must be valid indices into digitImages. The
                            ' inset (+2, +1 or +4) places the image inside the cell's grid lines.
                            gridGraphics.DrawImage(digitImages(cellValues(drawCol, drawRow), CInt(cellColours(drawCol, drawRow))), New Rectangle(drawLeft + 2, drawTop + 2, 17, 17), 0, 0,
                                           17, 17, GraphicsUnit.Pixel, transparentKey)
                        Else
                            ' Other QVGA layout: 25-pixel digit inset by 1.
                            gridGraphics.DrawImage(digitImages(cellValues(drawCol, drawRow), CInt(cellColours(drawCol, drawRow))), New Rectangle(drawLeft + 1, drawTop + 1, 25, 25), 0, 0,
                                           25, 25, GraphicsUnit.Pixel, transparentKey)
                        End If
                    Else
                        ' Larger layout: 51-pixel digit inset by 4.
                        gridGraphics.DrawImage(digitImages(cellValues(drawCol, drawRow), CInt(cellColours(drawCol, drawRow))), New Rectangle(drawLeft + 4, drawTop + 4, 51, 51), 0, 0,
                                           51, 51, GraphicsUnit.Pixel, transparentKey)
                    End If

                End If
                drawRow = drawRow + 1
            Loop Until drawRow > 9

            drawCol = drawCol + 1
        Loop Until drawCol > 9
        ' Assigning the bitmap back to the picture box makes it show what was just drawn on
        ' gridBuffer.
        picKakuroGrid.Image = gridBuffer

    End Sub

    ''' <summary>
    ''' Outlines the active cell directly on gridBuffer. It does not erase an earlier square itself,
    ''' so any old outline stays until the cells under it are repainted.
    ''' </summary>
    Private Sub DrawSelectionSquare()
        If screenShape.QVGA Then
            If screenShape.Square Then
                ' For example, with column 2 and a gridCellSize of 20, the square starts at x 21
                ' and is 20 pixels wide.
                gridGraphics.DrawRectangle(selectionPen, (activeCol - 1) * gridCellSize + 1, (activeRow - 1) * gridCellSize + 1, gridCellSize, gridCellSize)
            Else
                gridGraphics.DrawRectangle(selectionPen, (activeCol - 1) * gridCellSize + 1, (activeRow - 1) * gridCellSize + 1, gridCellSize - 2, gridCellSize - 2)
            End If
        Else
            ' Larger layout: two nested rectangles, the second 1 pixel further in and 2 pixels
            ' smaller, make a thicker outline shifted 3 pixels to match the grid's offset.
            gridGraphics.DrawRectangle(selectionPen, (activeCol - 1) * gridCellSize + 3 + 1, (activeRow - 1) * gridCellSize + 3 + 1, gridCellSize - 0, gridCellSize - 0)
            gridGraphics.DrawRectangle(selectionPen, (activeCol - 1) * gridCellSize + 3 + 2, (activeRow - 1) * gridCellSize + 3 + 2, gridCellSize - 2, gridCellSize - 2)
        End If

        ' Reassigning the bitmap makes the picture box show the new outline.
        picKakuroGrid.Image = gridBuffer
    End Sub

End Class
End Namespace
