' Handles digit entry, candidate toggling, board clearing and keypad drawing for the SuDoku form,
' and keeps an undo history of board snapshots. Entering a digit first records an undo step, then
' writes the value and current colour into the active cell, redraws, and checks that cell's column
' and row sums; in candidate mode it toggles a mark instead. The undo history is the undoSteps
' array indexed by undoPosition, which RecordUndo advances and grows by 2000 slots whenever it
' runs past the end. Keypad drawing always repaints keypadBase onto keypadPicture and then assigns
' that image to the picture box.
Option Strict Off
Option Explicit On

Namespace BrainSchool
Partial Public Class frmSuDoku
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set only while RecordUndo grows the undo array and clears the next slot's flag.
	''' </summary>
	Private writingSlotFlag As Boolean
	Private lightBrush As System.Drawing.SolidBrush
	Private cellFillBrush As System.Drawing.SolidBrush
	Private darkBrush As System.Drawing.SolidBrush
	Private cellPen As System.Drawing.Pen
	Private keypadGraphics As System.Drawing.Graphics
	''' <summary>
	''' keypadPicture is the surface drawn on; keypadBase is the background copied onto it at the
	''' start of every repaint.
	''' </summary>
	Private keypadPicture As System.Drawing.Image
	Private keypadBase As System.Drawing.Image
	''' <summary>
	''' Colour code stored into cellColours with each entered digit; SetCellColour maps codes 0 to 6
	''' to a colour.
	''' </summary>
	Private chosenColour As Integer
	Private gameAvailable As Boolean
	''' <summary>
	''' Index of the next slot RecordUndo will write; after ResetUndo it is 1, because the reset
	''' snapshot fills slot 0.
	''' </summary>
	Private undoPosition As Integer 'current location in undo array
	Private undoSteps() As Und

    ''' <summary>
    ''' Sums the column, then the row, of the cell just changed, and calls IsFinished only when both
    ''' total 45. For example a column holding 1 to 8 plus one empty cell (0) sums to 36, so the
    ''' method returns before looking at the row.
    ''' </summary>
    Private Sub CheckTotals(ByVal row As Integer, ByVal col As Integer)

        ' each row, column, square MUST total to 45
        ' check vertical

        Dim total As Integer
        Dim i As Integer
        For i = 1 To 9
            total = total + cellValues(i, col)
        Next i
        If total = 45 Then

        Else
            Exit Sub
        End If

        ' check horizontal
        total = 0
        ' total was zeroed just above, so the row sum does not carry over the column's 45.
        For i = 1 To 9
            total = total + cellValues(row, i)
        Next i

        If total = 45 Then
            ' completed row
            IsFinished()
        End If

    End Sub


	''' <summary>
	''' Sets the shared fill brush and pen together, so both draw the same colour; codes 0 and 1
	''' reuse the light and dark brush colours, and a code outside 0 to 6 matches no case and leaves
	''' the colour from the previous call.
	''' </summary>
	Private Sub SetCellColour(ByVal row As Integer, ByVal col As Integer)


		'--- writes color based on value of given cell:

		Select Case cellColours(row, col)

			Case 0
				cellFillBrush.Color = lightBrush.Color
				cellPen.Color = lightBrush.Color

			Case 1
				cellFillBrush.Color = darkBrush.Color
				cellPen.Color = darkBrush.Color

			Case 2
				cellFillBrush.Color = Color.Red
				cellPen.Color = Color.Red

			Case 3
				cellFillBrush.Color = Color.Orange
				cellPen.Color = Color.Orange

			Case 4
				cellFillBrush.Color = Color.Yellow
				cellPen.Color = Color.Yellow

			Case 5
				cellFillBrush.Color = Color.Green
				cellPen.Color = Color.Green

			Case 6
				cellFillBrush.Color = Color.Blue
				cellPen.Color = Color.Blue

		End Select

	End Sub


	''' <summary>
	''' The undo step is recorded before the arrays change, so the snapshot holds the board as it
	''' was before this move.
	''' </summary>
	Private Sub EnterDigit(ByVal value As Integer)

		'--- changes value of given cell:

        ' play sound
        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            ' The click plays only when the sounds option string equals the decoded setting value.
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
        End If

        ' Outside candidate mode the undo step saves only values and colours, which is what that
        ' branch changes; in candidate mode it saves only candidate marks.
        If gameFlags.EditCandidateMode = False Then
            ' not in edit candidate mode

            RecordUndo("", StringDecoder.TextCodec.Decode("UwBUAEEATgBEAEEAUgBEAA=="))
            HideKeypad() ' close keypad

            cellValues(activeRow, activeCol) = value
            ' The colour picked on the keypad is kept with the value so SetCellColour can draw the
            ' cell in it later.
            cellColours(activeRow, activeCol) = chosenColour

            RefreshSuDokuApplication()

            ' Completion is tested only after a placed digit, never after a candidate toggle.
            CheckTotals(activeRow, activeCol)

        Else
            ' editing or creating candidates

            RecordUndo("", StringDecoder.TextCodec.Decode("QwBBAE4ARABJAEQAQQBUAEUA"))

            ' toggles given candidate off or on

            If candidateMarks(activeRow, activeCol, value) = 1 Then

                ' Marks are stored as 1 or 0; any value other than 1 counts as off and is turned
                ' into 1.
                candidateMarks(activeRow, activeCol, value) = 0

            Else

                candidateMarks(activeRow, activeCol, value) = 1

            End If

            RefreshSuDokuApplication()
            RefreshSuDokuApplication()

        End If


	End Sub


	''' <summary>
	''' boardBusy guards against re-entry: a call made while a clear is running returns at once.
	''' Every cell's value, given flag, colour, solution and all nine candidate marks end up zero.
	''' </summary>
	Private Sub ClearBoard(ByVal flag As Boolean)

		If boardBusy Then
			Exit Sub
		End If

		' Set before any work and cleared only after the redraw, so the guard covers the whole
		' clear.
		boardBusy = True
		gameAvailable = False 'clear game available status

		ClearCellColours()
		ClearCandidateMarks()

		' The full snapshot is taken after the colour and candidate clears but before the loop, so
		' it still holds the values, givens and solution.
		RecordUndo("", StringDecoder.TextCodec.Decode("QQBMAEwA")) 'record for undo

		Dim r As Integer

        For r = 1 To 9

            Dim c As Integer

            For c = 1 To 9

                cellValues(r, c) = 0
                givenCells(r, c) = 0
                cellColours(r, c) = 0
                solutionGrid(r, c) = 0

                ' clear candidates
                candidateMarks(r, c, 1) = 0
                candidateMarks(r, c, 2) = 0
                candidateMarks(r, c, 3) = 0
                candidateMarks(r, c, 4) = 0
                candidateMarks(r, c, 5) = 0
                candidateMarks(r, c, 6) = 0
                candidateMarks(r, c, 7) = 0
                candidateMarks(r, c, 8) = 0
                candidateMarks(r, c, 9) = 0


            Next c

        Next r

		RefreshSuDokuApplication()

		boardBusy = False

    End Sub


	''' <summary>
	''' Discards all history by allocating 2001 empty slots (indices 0 to 2000), then records a full
	''' snapshot in slot 0 as the base state to undo back to.
	''' </summary>
	Private Sub ResetUndo()

        ReDim undoSteps(2000) ' 2000 plays, then grown as needed
        undoPosition = 0 ' undo point

        RecordUndo("", StringDecoder.TextCodec.Decode("QQBMAEwA"))


	End Sub


    ''' <summary>
    ''' Hides the keypad, also hides picNewKeypad directly when OkAlwaysClosesKeypad is set, then
    ''' redraws.
    ''' </summary>
    Private Sub ConfirmCell()

        ' for OK

        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
        End If

        HideKeypad()

        If gameFlags.OkAlwaysClosesKeypad Then
            picNewKeypad.Visible = False
        End If

        RefreshSuDokuApplication()

    End Sub

	''' <summary>
	''' Same two steps as RepaintKeypad: draw into keypadPicture, then show it.
	''' </summary>
	Private Sub InitKeypadImage()

		' initialize new pic box if it exists

		PaintKeypad()
		PresentKeypad()

	End Sub


	Private Sub PresentKeypad()

		'--- transfer the newpic image to the newpicbox image:

		picNewKeypad.Image = keypadPicture

	End Sub


	Private Sub RepaintKeypad()

		PaintKeypad()
		PresentKeypad()

	End Sub


	''' <summary>
	''' keypadPicture must already exist, since a Graphics is created on it. The previous Graphics
	''' is disposed before a new one is made, and drawing keypadBase at the origin covers everything
	''' drawn last time.
	''' </summary>
	Private Sub PaintKeypad()

		'--- writes the newpic:

		'--- erase everything in the newpic:
		If keypadGraphics IsNot Nothing Then keypadGraphics.Dispose()
		keypadGraphics = Graphics.FromImage(keypadPicture)
		keypadGraphics.DrawImage(keypadBase, 0, 0) 'reload bottom image

		'--- write newpic's header
		MarkKeypadKeys()

		'--- writes all available moves' details into newpic:
		DrawKeypadDetails()

	End Sub

	''' <summary>
	''' Marks the game complete, plays the win sound when enabled, stops mouse input on the grid by
	''' disabling it, and starts the completed-game timer.
	''' </summary>
	Private Sub FinishGame()


        ' flag solution was returned
        gameFlags.GameFinishedSuDokuComplete = True

        ' play win sound
        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.WinSound)
        End If


        ' disable user form mouse actions
        picSuDokuGrid.Enabled = False

        ' start completed game timer

        timCompletedGame.Enabled = True


	End Sub


	''' <summary>
	''' Sets givenCells to 1 for all 81 cells.
	''' </summary>
	Private Sub ResetCellFlags()

		'--- inits an entirely new game:

		Dim r As Integer
		For r = 1 To 9
			Dim c As Integer
			For c = 1 To 9

				'--- these flags tell program what can be done:

				givenCells(r, c) = 1

			Next c
		Next r


	End Sub

	''' <summary>
	''' Saves a snapshot into undoSteps(undoPosition) as digit strings built in row-major order, one
	''' CStr per cell, then advances the position. With single-digit values, cell (2,3) sits at
	''' string index (2-1)*9+(3-1) = 11. The type key chooses what is captured: everything, values
	''' and colours only, or candidate marks only.
	''' </summary>
	Private Sub RecordUndo(ByVal transform As String, ByVal undoType As String)

        ' adds to undo array

        undoInProgress = True

        Dim g As Integer
        Dim colors, fixedCells, cells, original As String
        ' Slots 1 to 9 each collect an 81-character string of that digit's marks; slot 0 is not
        ' filled. The strings start as Nothing, which VB concatenation treats as empty.
        Dim candidates(9) As String

        ' The type key is stored first, so the slot carries it even when the key is unknown.
        undoSteps(undoPosition).uType = undoType

        Dim r, c As Integer

        Select Case undoType

            Case StringDecoder.TextCodec.Decode("QQBMAEwA")

                ' gather all arrays into long strings

                For r = 1 To 9
                    For c = 1 To 9

                        cells += CStr(cellValues(r, c))
                        colors += CStr(cellColours(r, c))
                        original += CStr(solutionGrid(r, c))
                        fixedCells += CStr(givenCells(r, c))

                        candidates(1) += CStr(candidateMarks(r, c, 1))
                        candidates(2) += CStr(candidateMarks(r, c, 2))
                        candidates(3) += CStr(candidateMarks(r, c, 3))
                        candidates(4) += CStr(candidateMarks(r, c, 4))
                        candidates(5) += CStr(candidateMarks(r, c, 5))
                        candidates(6) += CStr(candidateMarks(r, c, 6))
                        candidates(7) += CStr(candidateMarks(r, c, 7))
                        candidates(8) += CStr(candidateMarks(r, c, 8))
                        candidates(9) += CStr(candidateMarks(r, c, 9))

                    Next c

                Next r

                ' add candidate array to undo array
                undoSteps(undoPosition).Work1 = candidates(1)
                undoSteps(undoPosition).Work2 = candidates(2)
                undoSteps(undoPosition).Work3 = candidates(3)
                undoSteps(undoPosition).Work4 = candidates(4)
                undoSteps(undoPosition).Work5 = candidates(5)
                undoSteps(undoPosition).Work6 = candidates(6)
                undoSteps(undoPosition).Work7 = candidates(7)
                undoSteps(undoPosition).Work8 = candidates(8)
                undoSteps(undoPosition).Work9 = candidates(9)


                undoSteps(undoPosition).Transform = transform
                undoSteps(undoPosition).Cells = cells
                undoSteps(undoPosition).Fixed = fixedCells
                undoSteps(undoPosition).Colors = colors
                undoSteps(undoPosition).Original = original

                undoPosition += 1

            ' Only Cells, Colors and Transform are written; the slot's other fields keep whatever
            ' they held before.
            Case StringDecoder.TextCodec.Decode("UwBUAEEATgBEAEEAUgBEAA==")

                For r = 1 To 9
                    For c = 1 To 9

                        cells += CStr(cellValues(r, c))
                        colors += CStr(cellColours(r, c))

                    Next c

                Next r

                undoSteps(undoPosition).Transform = transform
                undoSteps(undoPosition).Cells = cells
                undoSteps(undoPosition).Colors = colors

                undoPosition += 1

            Case StringDecoder.TextCodec.Decode("QwBBAE4ARABJAEQAQQBUAEUA")

                For r = 1 To 9
                    For c = 1 To 9

                        ' add current piece's candidates
                        For g = 1 To 9

                            candidates(g) += CStr(candidateMarks(r, c, g))

                        Next g

                    Next c

                Next r


                undoSteps(undoPosition).Work1 = candidates(1)
                undoSteps(undoPosition).Work2 = candidates(2)
                undoSteps(undoPosition).Work3 = candidates(3)
                undoSteps(undoPosition).Work4 = candidates(4)
                undoSteps(undoPosition).Work5 = candidates(5)
                undoSteps(undoPosition).Work6 = candidates(6)
                undoSteps(undoPosition).Work7 = candidates(7)
                undoSteps(undoPosition).Work8 = candidates(8)
                undoSteps(undoPosition).Work9 = candidates(9)

                undoSteps(undoPosition).Transform = transform

                undoPosition += 1

            ' An unknown key shows a message and does not advance undoPosition, so the next call
            ' overwrites the same slot.
            Case Else
                Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode("bQBzAGcAYgBvAHgA")
                MsgBox(StringDecoder.TextCodec.Decode("RQByAHIAbwByADoAVQBuAGQAbwBIAGkAcwB0AG8AcgB5AA=="))
                Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode("dQBuAGsAbgBvAHcAbgA=")


        End Select

        writingSlotFlag = True

        ' Once the position passes the last index the array is enlarged with its entries kept;
        ' after slot 2000 is written the position is 2001 against an upper bound of 2000, so the
        ' new upper bound is 4001.
        If undoPosition > undoSteps.GetUpperBound(0) Then ReDim Preserve undoSteps(undoPosition + 2000)
        ' The next slot's flag is cleared before that slot is written.
        undoSteps(undoPosition).BallOfStringFlagSet = False

        writingSlotFlag = False

        undoInProgress = False


    End Sub

	''' <summary>
	''' Candidate mode draws the notes; otherwise the number keypad is drawn.
	''' </summary>
	Private Sub DrawKeypadDetails()

		'--- writes all available moves' details into newpic:

		If gameFlags.EditCandidateMode Then

			'--- show candidates on grid:
            DrawNotes()

		Else

			DrawNewKeypad()

		End If


	End Sub

End Class
End Namespace
