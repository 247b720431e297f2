' Shows a spatial puzzle: a 3D figure with coloured visible faces fills the top area, and below it
' is a grid of buttons, each holding an unfolded net, one of which is the net built to match the
' figure. Generate builds a Solution from random nets made by generate_AnswerShape, and the caller
' hands that Solution to SetSolution, which derives the grid shape and asks for a repaint.
' redraw_All paints everything into an off-screen bitmap that OnPaint copies, and it records the
' button rectangles that mouseDown_Control hit-tests. A press highlights the button and sets a
' result image that blocks further clicks. Two 200 ms timers then clear the highlight and raise
' OnResultButtonClick with the outcome and score. The flag m_bNeedRedraw links every state change
' to the next buffer rebuild.
Namespace BrainSchool
Public Class PaperPuzzlePanel : Inherits Control

#Region " Declarations "

#Region " Events "

	''' <summary>
	''' Raised from the result timer's tick about 200 ms after a press: bOldAnswer is True when the
	''' pressed button was the one at Solution.nValidFigure, and nScores comes from CalcRoomScores
	''' for the current solution.
	''' </summary>
	Friend Event OnResultButtonClick(ByVal bOldAnswer As Boolean, ByVal nScores As Integer)

#End Region

	' Puzzles figure
	Public Const FIGURE_TETRAHEDRON As Integer = 0
	''' <summary>
	''' Figure type codes, used as Select Case keys in Generate, generate_AnswerShape, redraw_All
	''' and the two side-count helpers; CalcRoomScores adds the code itself to the score, so higher
	''' codes score more.
	''' </summary>
	Public Const FIGURE_CUBE As Integer = 1
	Public Const FIGURE_TETRAHEDRON2 As Integer = 2
	Public Const FIGURE_OCTAHEDRON As Integer = 3
	Public Const FIGURE_OCTAHEDRON2 As Integer = 4
	''' <summary>
	''' Highest valid figure code, not a count of figures.
	''' </summary>
	Public Const FIGURE_MAX As Integer = 4

	''' <summary>
	''' Largest number of edges per face: 4 for the cube's squares, while every other figure uses
	''' 3-edged triangles; it sizes PuzzleSide.aPos.
	''' </summary>
	Public Const MAX_SHAPE_SIDES As Integer = 4
	''' <summary>
	''' Sizes Solution.figure3DColors; at most four faces of the 3D figure are drawn, as for the two
	''' octahedra.
	''' </summary>
	Public Const MAX_VISIBLE_3D_SHAPES As Integer = 4
	''' <summary>
	''' Largest face count of any net (num_SolutionSides returns it for FIGURE_OCTAHEDRON2) and the
	''' second dimension of the Solution arrays; Generate also uses it as the upper bound of its
	''' shuffle loops, which gives 11 random swaps.
	''' </summary>
	Public Const MAX_SHAPES As Integer = 10
	''' <summary>
	''' Rows of the Solution arrays, so the nButtonCount passed to Generate must not exceed it.
	''' </summary>
	Public Const MAX_BUTTONS As Integer = 6
	Public Const MAX_CORNERS As Integer = 4
	Public Const MAX_SIDES As Integer = 4
	''' <summary>
	''' Largest colour count returned by num_SolutionBaseSides; colour indexes pick brushes from
	''' m_bgBrushValues, whose slots 0 to 4 are filled in the constructor.
	''' </summary>
	Public Const MAX_COLORS As Integer = 5

	Private m_imgResultOK As System.Drawing.Image
	Private m_imgResultError As System.Drawing.Image
	Private m_iaTransparent As New System.Drawing.Imaging.ImageAttributes

	''' <summary>
	''' -1 means no button is highlighted; redraw_All fills the matching button with the leaf brush.
	''' </summary>
	Private m_nPressedButton As Integer = -1			' Index of the button that is pressed now
	Private m_SolCounter As New Solution				' Current solution
	''' <summary>
	''' OnPaint rebuilds the buffer only while this is set, and redraw_All clears it before drawing.
	''' </summary>
	Private m_bNeedRedraw As Boolean = True				' Flag that indicates, that we should to redraw needed images
	Private m_imgPaintBuf As System.Drawing.Image		' Buffer image, to paint figures
	''' <summary>
	''' While this is not Nothing, mouseDown_Control ignores clicks, so each puzzle takes only one
	''' answer until the result timer clears it.
	''' </summary>
	Private m_imgResultImg As System.Drawing.Image		' Image, that contains result of the question (valid,error)
	Private m_gPaintBuf As System.Drawing.Graphics		' Graphics object to paint (associated with image)
	Private m_RandomGenerator As New System.Random

	''' <summary>
	''' Fires once, 200 ms after a press, to report the result and remove the result image.
	''' </summary>
	Private WithEvents ResultTimer As New System.Windows.Forms.Timer

	Private m_BrushYellow As System.Drawing.Brush = New SolidBrush(Color.FromArgb(255, 255, 183))
	Private m_BrushLightGreen As System.Drawing.Brush = New SolidBrush(Color.FromArgb(88, 231, 88))
	Private m_BrushLeaf As System.Drawing.Brush = New SolidBrush(Color.FromArgb(170, 255, 170))
	Private m_penBlack As System.Drawing.Pen = New Pen(Color.Black)
	Private m_penDarkGreen As System.Drawing.Pen = New Pen(Color.Black)

	''' <summary>
	''' Fires 200 ms after a press to drop the pressed highlight if the mouse has not been released
	''' by then.
	''' </summary>
	Private WithEvents ClickTimer As New System.Windows.Forms.Timer
	Private m_bgBrushValues() As System.Drawing.Brush = New System.Drawing.Brush(MAX_BUTTONS - 1) {}

	''' <summary>
	''' Grid shape derived in SetSolution; redraw_All uses it to size and place the buttons.
	''' </summary>
	Private m_nButtonColumns As Integer
	Private m_nButtonRows As Integer
	''' <summary>
	''' Rectangles of the buttons as last drawn, in button order, so a list index equals a button
	''' index for hit testing.
	''' </summary>
	Private m_ButtonRects As ArrayList = New ArrayList
	''' <summary>
	''' Share of the control height given to the area with the 3D figure; the buttons get the rest.
	''' </summary>
	Private m_nHeightPercent As Integer = 45	' 45% of background area hight

	''' <summary>
	''' Colour permutation used by the previous Generate call, kept so the next puzzle does not
	''' repeat it.
	''' </summary>
	Private m_strPrevSolution As String = ""

#End Region

	''' <summary>
	''' Stores the result images shown over the panel after a right or wrong answer;
	''' OnResultTimer_Tick later tells them apart by reference.
	''' </summary>
	Public Sub SetImages(ByVal imgResultOK As System.Drawing.Image, ByVal imgResultError As System.Drawing.Image)
		m_imgResultOK = imgResultOK
		m_imgResultError = imgResultError
	End Sub

	Public Sub New()
		MyBase.New()

		' Magenta pixels become transparent when these attributes are applied.
		m_iaTransparent.SetColorKey(Color.Magenta, Color.Magenta)

		' Five fill colours indexed by the numbers stored in Solution.colors and figure3DColors,
		' so colour indexes must stay in 0 to 4.
		m_bgBrushValues(0) = New System.Drawing.SolidBrush(Color.FromArgb(17, 56, 255))
		m_bgBrushValues(1) = New System.Drawing.SolidBrush(Color.FromArgb(252, 66, 66))
		m_bgBrushValues(2) = New System.Drawing.SolidBrush(Color.FromArgb(252, 254, 40))
		m_bgBrushValues(3) = New System.Drawing.SolidBrush(Color.FromArgb(88, 252, 66))
		m_bgBrushValues(4) = New System.Drawing.SolidBrush(Color.FromArgb(254, 40, 242))
	End Sub

	''' <summary>
	''' Moves the split between the figure area and the buttons and forces a full buffer rebuild on
	''' the next paint.
	''' </summary>
	Public Sub SetFigureHeightPercent(ByVal heightPercent As Integer)
		m_nHeightPercent = heightPercent
		m_bNeedRedraw = True
		Invalidate()
	End Sub

	''' <summary>
	''' Makes sol the displayed puzzle and derives a near-square grid: rows are the rounded square
	''' root of count and columns the ceiling of count divided by rows. For 6 buttons Sqrt gives
	''' 2.449, so 2 rows and (6 + 1) \ 2 = 3 columns; 3 buttons give 2 rows of 2. count must be at
	''' least 1, because nRows is used as a divisor.
	''' </summary>
	Public Sub SetSolution(ByVal sol As Solution)
		m_SolCounter = sol
		m_nPressedButton = -1
		Dim nRows As Integer = CInt(System.Math.Sqrt(sol.count))
		m_nButtonColumns = (sol.count + nRows - 1) \ nRows
		m_nButtonRows = nRows
		m_bNeedRedraw = True
		Invalidate()
	End Sub

	'
	' Calculate number of scores
	'
	Public Function CalcRoomScores() As Integer
		' Score is the figure code plus the number of buttons, e.g. FIGURE_OCTAHEDRON (3) with 6
		' buttons gives 9.
		Return m_SolCounter.nFigureType + m_SolCounter.count
	End Function

	'
	'	Procedure to generate puzzle paper
	'
	Public Function Generate(ByVal nFigureType As Integer, ByVal nButtonCount As Integer, ByVal bEasy As Boolean) As Solution
		' Builds one puzzle in steps. A shuffled colour permutation gives the visible 3D faces
		' their colours, and an answer net is coloured to match it. Then come nButtonCount - 1
		' distractor nets that fail a fold test and differ from each other, a random rotate flag
		' per button, and a random slot for the answer. Row 0 of every array holds the answer
		' until the final swap moves it to nValidFigure. bEasy is passed on to
		' generate_AnswerShape to choose the fixed starting links.
		Dim i As Integer, j As Integer, n As Integer

		Dim nSolFiguresX As Integer, nSolFiguresY As Integer, nNumSides As Integer

		If nFigureType <> FIGURE_CUBE Then
			nNumSides = MAX_SHAPE_SIDES - 1
		Else
			nNumSides = MAX_SHAPE_SIDES
		End If
		' Number of faces in the net, which is the number of columns filled in the output arrays.
		nSolFiguresX = Me.num_SolutionSides(nFigureType)

		' Number of distinct colours, which is also the length of the colour permutation.
		nSolFiguresY = Me.num_SolutionBaseSides(nFigureType)

		Dim nButtonFigureFigure() As Integer = New Integer(nSolFiguresY - 1) {}

		Dim swapTemp As Integer

		' Identity permutation before shuffling; its first entries become the colours of the
		' visible 3D faces.
		For i = 0 To nSolFiguresY - 1
			nButtonFigureFigure(i) = i
		Next

GenerateStart:

		'
		'	Overlape (randomize) colors
		'
		For i = 0 To MAX_SHAPES
			' Eleven random pair swaps (i runs from 0 to MAX_SHAPES); a swap that picks the same
			' index twice changes nothing.
			swapTemp = m_RandomGenerator.Next(0, nSolFiguresY)
			Dim swapSrc As Integer = m_RandomGenerator.Next(0, nSolFiguresY)
			Dim swap As Integer = nButtonFigureFigure(swapTemp)
			nButtonFigureFigure(swapTemp) = nButtonFigureFigure(swapSrc)
			nButtonFigureFigure(swapSrc) = swap
		Next
		Dim temp As String = ""
		For i = 0 To nSolFiguresY - 1
			temp &= CStr(nButtonFigureFigure(i))
		Next
		' The permutation is written as a digit string such as 2013 and reshuffled when it equals
		' the previous puzzle's string, so two consecutive puzzles never share a colour order.
		If (temp.CompareTo(m_strPrevSolution) = 0) Then
			GoTo GenerateStart
		End If
		m_strPrevSolution = temp

		'	Generate the valid answer figure
		Dim AnswerFigureArr() As PuzzleSide = generate_AnswerShape(nButtonFigureFigure, nFigureType, True, bEasy)

		'	Generate other buttons
		Dim ButtonsFigureArr(nButtonCount - 2, nSolFiguresX - 1) As PuzzleSide
		Dim ButtonsExistList As ArrayList = New ArrayList

		' Each distractor restarts at the GenerateButton label with i unchanged until it passes
		' both checks below.
		For i = 0 To nButtonCount - 2
GenerateButton:

			Dim nButtonFigureFigureTempArr() As Integer = New Integer(nSolFiguresY - 1) {}

			For n = 0 To nSolFiguresY - 1
				nButtonFigureFigureTempArr(n) = n
			Next
			For n = 0 To MAX_SHAPES
				Dim int1 As Integer = m_RandomGenerator.Next(0, nSolFiguresY)
				Dim int2 As Integer = m_RandomGenerator.Next(0, nSolFiguresY)

				Dim temp2 As Integer = nButtonFigureFigureTempArr(int1)
				nButtonFigureFigureTempArr(int1) = nButtonFigureFigureTempArr(int2)
				nButtonFigureFigureTempArr(int2) = temp2
			Next
			' Distractors get no preset colours: generate_AnswerShape paints all their faces
			' greedily on a random layout.
			Dim ButtonFigureArr() As PuzzleSide = generate_AnswerShape(nButtonFigureFigureTempArr, nFigureType, False, bEasy)

			'	If this figure can also be folded into the shown one, generate it again
			Dim have1 As Integer, have2 As Integer, have3 As Integer, have4 As Integer
			Dim need1 As Integer, need2 As Integer, need3 As Integer
			' Rejects a distractor that could show the same view. It finds the face holding the
			' colour of one visible 3D face and reads its neighbours' colours in the cyclic order
			' of aPos. If the other visible colours appear there as consecutive neighbours in the
			' same rotational order, the net is regenerated.
			Select Case (nFigureType)
				' Tetrahedra anchor on colour 2 and test the pair (0, 1) at each of three
				' rotations; neighbour colours 3, 0, 1 match on have2 and have3 and cause a retry.
				Case FIGURE_TETRAHEDRON
					For j = 0 To nSolFiguresX - 1
						If (ButtonFigureArr(j).dwValue = nButtonFigureFigure(2)) Then
							have1 = ButtonFigureArr(ButtonFigureArr(j).aPos(0)).dwValue
							have2 = ButtonFigureArr(ButtonFigureArr(j).aPos(1)).dwValue
							have3 = ButtonFigureArr(ButtonFigureArr(j).aPos(2)).dwValue

							need1 = nButtonFigureFigure(0)
							need2 = nButtonFigureFigure(1)

							If (have1 = need1) And (have2 = need2) Then GoTo GenerateButton
							If (have2 = need1) And (have3 = need2) Then GoTo GenerateButton
							If (have3 = need1) And (have1 = need2) Then GoTo GenerateButton
						End If
					Next
				' The cube anchors on colour 2 but takes the pair in reverse order, (1, 0), and
				' tests all four rotations of the square's edges.
				Case FIGURE_CUBE
					For j = 0 To nSolFiguresX - 1
						If (ButtonFigureArr(j).dwValue = nButtonFigureFigure(2)) Then
							have1 = ButtonFigureArr(ButtonFigureArr(j).aPos(0)).dwValue
							have2 = ButtonFigureArr(ButtonFigureArr(j).aPos(1)).dwValue
							have3 = ButtonFigureArr(ButtonFigureArr(j).aPos(2)).dwValue
							have4 = ButtonFigureArr(ButtonFigureArr(j).aPos(3)).dwValue

							need1 = nButtonFigureFigure(1)
							need2 = nButtonFigureFigure(0)

							If (have1 = need1) And (have2 = need2) Then GoTo GenerateButton
							If (have2 = need1) And (have3 = need2) Then GoTo GenerateButton
							If (have3 = need1) And (have4 = need2) Then GoTo GenerateButton
							If (have4 = need1) And (have1 = need2) Then GoTo GenerateButton
						End If
					Next
				Case FIGURE_TETRAHEDRON2
					For j = 0 To nSolFiguresX - 1
						If (ButtonFigureArr(j).dwValue = nButtonFigureFigure(2)) Then
							have1 = ButtonFigureArr(ButtonFigureArr(j).aPos(0)).dwValue
							have2 = ButtonFigureArr(ButtonFigureArr(j).aPos(1)).dwValue
							have3 = ButtonFigureArr(ButtonFigureArr(j).aPos(2)).dwValue

							need1 = nButtonFigureFigure(0)
							need2 = nButtonFigureFigure(1)

							If (have1 = need1) And (have2 = need2) Then GoTo GenerateButton
							If (have2 = need1) And (have3 = need2) Then GoTo GenerateButton
							If (have3 = need1) And (have1 = need2) Then GoTo GenerateButton
						End If
					Next
				' Octahedra anchor on colour 1, and the remaining visible colours 0, 2 and 3 must
				' all match in one of the three rotations.
				Case FIGURE_OCTAHEDRON
					For j = 0 To nSolFiguresX - 1
						If (ButtonFigureArr(j).dwValue = nButtonFigureFigure(1)) Then
							have1 = ButtonFigureArr(ButtonFigureArr(j).aPos(0)).dwValue
							have2 = ButtonFigureArr(ButtonFigureArr(j).aPos(1)).dwValue
							have3 = ButtonFigureArr(ButtonFigureArr(j).aPos(2)).dwValue

							need1 = nButtonFigureFigure(0)
							need2 = nButtonFigureFigure(2)
							need3 = nButtonFigureFigure(3)

							If (have1 = need1) And (have2 = need2) And (have3 = need3) Then GoTo GenerateButton
							If (have2 = need1) And (have3 = need2) And (have1 = need3) Then GoTo GenerateButton
							If (have3 = need1) And (have1 = need2) And (have2 = need3) Then GoTo GenerateButton
						End If
					Next
				Case FIGURE_OCTAHEDRON2
					For j = 0 To nSolFiguresX - 1
						If (ButtonFigureArr(j).dwValue = nButtonFigureFigure(1)) Then
							have1 = ButtonFigureArr(ButtonFigureArr(j).aPos(0)).dwValue
							have2 = ButtonFigureArr(ButtonFigureArr(j).aPos(1)).dwValue
							have3 = ButtonFigureArr(ButtonFigureArr(j).aPos(2)).dwValue

							need1 = nButtonFigureFigure(0)
							need2 = nButtonFigureFigure(2)
							need3 = nButtonFigureFigure(3)

							If (have1 = need1) And (have2 = need2) And (have3 = need3) Then GoTo GenerateButton
							If (have2 = need1) And (have3 = need2) And (have1 = need3) Then GoTo GenerateButton
							If (have3 = need1) And (have1 = need2) And (have2 = need3) Then GoTo GenerateButton
						End If
					Next
			End Select

			'
			'	Calculate minimum Figure coordinates
			'
			Dim nButtonXMin As Integer = +1000000
			' Shifts the net so its smallest x and y become 0, which makes the signature below
			' independent of where the net was built.
			Dim nButtonYMin As Integer = +1000000
			For n = 0 To nSolFiguresX - 1
				If (ButtonFigureArr(n).x < nButtonXMin) Then
					nButtonXMin = ButtonFigureArr(n).x
				End If
				If (ButtonFigureArr(n).y < nButtonYMin) Then
					nButtonYMin = ButtonFigureArr(n).y
				End If
			Next
			'	Convert Figure to String with kind of sign, than add to list and sort this list	
			Dim ButtonsList As ArrayList = New ArrayList

			' Each face becomes text of its shifted x, its shifted y and its colour. Sorting the
			' list makes the joined signature independent of face order, so two distractors with
			' the same cells and colours compare equal however they were built.
			Dim strButton As String
			For n = 0 To nSolFiguresX - 1
				strButton = CStr(ButtonFigureArr(n).x - nButtonXMin) + CStr(ButtonFigureArr(n).y - nButtonYMin) + CStr(ButtonFigureArr(n).dwValue)
				ButtonsList.Add(strButton)
			Next
			ButtonsList.Sort()
			'
			'	Generate the button again if the same one already exists
			'
			Dim s As String = ""
			For n = 0 To nSolFiguresX - 1
				s = s + ButtonsList(n)
			Next
			' Only distractors already accepted are compared; the answer net is not in this list.
			If (i > 0) Then
				For n = 0 To i - 1
					If (s.CompareTo(ButtonsExistList(n)) = 0) Then
						GoTo GenerateButton
					End If
				Next
			End If
			'
			'	Store button into button array and it's string for later search
			'
			ButtonsExistList.Add(s)
			' Copies the accepted net into row i of the distractor table.
			For n = 0 To nSolFiguresX - 1
				ButtonsFigureArr(i, n) = ButtonFigureArr(n)
			Next
		Next

		'
		'	Copy generated solution to out solution parameter
		'
		Dim solution As New Solution

		' Row 0 receives the answer and rows 1 to nButtonCount - 1 receive the distractors, one
		' column per net face.
		solution.nFigureType = nFigureType
		solution.count = nButtonCount
		solution.nValidFigure = 0
		' The first four permutation entries become the 3D face colours; redraw_All reads as many
		' as the figure has visible faces.
		For n = 0 To MAX_CORNERS - 1
			solution.figure3DColors(n) = nButtonFigureFigure(n)
		Next

		For i = 0 To nSolFiguresX - 1
			solution.colors(0, i) = AnswerFigureArr(i).dwValue
			solution.x(0, i) = AnswerFigureArr(i).x
			solution.y(0, i) = AnswerFigureArr(i).y
		Next
		For i = 0 To nButtonCount - 2
			For j = 0 To nSolFiguresX - 1
				solution.colors(i + 1, j) = ButtonsFigureArr(i, j).dwValue
				solution.x(i + 1, j) = ButtonsFigureArr(i, j).x
				solution.y(i + 1, j) = ButtonsFigureArr(i, j).y
			Next
		Next

		'
		'	Swap every figure X and Y
		'
		For i = 0 To nButtonCount - 1
			' Each button independently gets an even chance of being drawn turned by 90 degrees in
			' redraw_All.
			solution.swapXY(i) = (m_RandomGenerator.Next(0, 2) = 0)
		Next

		'
		'	Randomize figure buttons
		'
		Dim nBtnIdx As Integer
		' Picks the answer's final slot and swaps rows 0 and nValidFigure for x, y and colours,
		' leaving swapXY per slot. When nValidFigure is 0 the swap leaves both rows as they are.
		solution.nValidFigure = m_RandomGenerator.Next(0, nButtonCount)
		For j = 0 To nSolFiguresX - 1
			nBtnIdx = solution.x(0, j)
			solution.x(0, j) = solution.x(solution.nValidFigure, j)
			solution.x(solution.nValidFigure, j) = nBtnIdx

			nBtnIdx = solution.y(0, j)
			solution.y(0, j) = solution.y(solution.nValidFigure, j)
			solution.y(solution.nValidFigure, j) = nBtnIdx

			nBtnIdx = solution.colors(0, j)
			solution.colors(0, j) = solution.colors(solution.nValidFigure, j)
			solution.colors(solution.nValidFigure, j) = nBtnIdx
		Next

		Return solution
	End Function

	''' <summary>
	''' Left empty so the background is not erased before OnPaint, which then covers the whole
	''' control with the buffer.
	''' </summary>
	Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
	End Sub

	''' <summary>
	''' Rebuilds the off-screen bitmap only when state changed or no bitmap exists yet, then copies
	''' it in a single draw call.
	''' </summary>
	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		If (m_bNeedRedraw) Or (m_imgPaintBuf Is Nothing) Then redraw_All()

		e.Graphics.DrawImage(m_imgPaintBuf, 0, 0)
	End Sub

	''' <summary>
	''' A new size needs a new buffer bitmap and a new layout, so the next paint rebuilds
	''' everything.
	''' </summary>
	Private Sub resize_Control(ByVal obj As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		m_bNeedRedraw = True
		Invalidate()
	End Sub

	''' <summary>
	''' A click is ignored while a result is still showing. Otherwise the handler finds the button
	''' under the pointer in the rectangles from the last redraw and plays the right or wrong sound
	''' when Globals.Config enables sound. It then picks the result image, highlights the button and
	''' starts both 200 ms timers.
	''' </summary>
	Private Sub mouseDown_Control(ByVal obj As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
		If (m_imgResultImg IsNot Nothing) Then Return

		Dim nButtonIndex As Integer = -1
		For i As Integer = 0 To m_ButtonRects.Count - 1
			Dim rect As System.Drawing.Rectangle = CType(m_ButtonRects(i), System.Drawing.Rectangle)
			If rect.Contains(e.X, e.Y) Then
				nButtonIndex = i
				Exit For
			End If
		Next
		If nButtonIndex < 0 Then Return

		' Clears any earlier highlight before the new one is set.
		eat_Click()
		ClickTimer.Interval = 200
		ClickTimer.Enabled = True
		If nButtonIndex = m_SolCounter.nValidFigure Then
			If Globals.Config.sSound = APPDATA.YES Then
				Globals.Sound.playSound(Globals.sndRight)
			End If
			m_imgResultImg = m_imgResultOK
		Else
			If Globals.Config.sSound = APPDATA.YES Then
				Globals.Sound.playSound(Globals.sndWrong)
			End If
			m_imgResultImg = m_imgResultError
		End If

		ResultTimer.Interval = 200
		ResultTimer.Enabled = True
		m_nPressedButton = nButtonIndex

		m_bNeedRedraw = True
		Invalidate()
		' Refresh paints at once instead of waiting for the queued invalidation.
		Refresh()

	End Sub

	''' <summary>
	''' Releasing the mouse removes the highlight at once; otherwise the click timer removes it
	''' after 200 ms.
	''' </summary>
	Private Sub mouseUp_Control(ByVal obj As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
		eat_Click()
	End Sub

	Private Sub OnClickTimer_Tick(ByVal obj As Object, ByVal e As System.EventArgs) Handles ClickTimer.Tick
		eat_Click()
	End Sub

	''' <summary>
	''' Runs once per answer: it stops itself, raises OnResultButtonClick according to which image
	''' was shown, and then clears the image, which re-enables clicks and removes the overlay on the
	''' next paint.
	''' </summary>
	Private Sub OnResultTimer_Tick(ByVal obj As Object, ByVal e As System.EventArgs) Handles ResultTimer.Tick
		On Error Resume Next
		ResultTimer.Enabled = False

		If (m_imgResultImg Is m_imgResultOK) Then
			RaiseEvent OnResultButtonClick(True, CalcRoomScores())
		End If
		If (m_imgResultImg Is m_imgResultError) Then
			RaiseEvent OnResultButtonClick(False, CalcRoomScores())
		End If
		m_imgResultImg = Nothing
		m_bNeedRedraw = True
		Invalidate()
	End Sub

	'
	'	Build an unfolded net of the figure and paint its sides
	'
	Private Function generate_AnswerShape(ByRef nColors() As Integer, ByVal nFigureType As Integer, ByVal bSetColors As Boolean, ByVal bEasy As Boolean) As PuzzleSide()
		' Builds a random net of the figure. Each PuzzleSide is a face of the solid, and its aPos
		' lists the faces across its edges in cyclic order. Faces are laid one at a time onto a
		' grid, each attached across an edge of a face already placed. When bSetColors is True,
		' the faces matching the visible 3D faces take their colours from nColors, and every
		' remaining face is then coloured greedily.
		Dim nLinkFrom As Integer, nLinkTo As Integer
		Dim nSides As Integer = num_SolutionSides(nFigureType)
		Dim nColorCount As Integer = num_SolutionBaseSides(nFigureType)
		Dim k As Integer, m As Integer, nCur As Integer, nParent As Integer

		Dim sides(nSides - 1) As PuzzleSide
		Dim nFixedLinks(3, 1) As Integer
		Dim nFixedCount As Integer = 0
		Dim nStart As Integer = -1
		Dim nNumSides As Integer
		If nFigureType <> FIGURE_CUBE Then
			nNumSides = 3
		Else
			nNumSides = 4
		End If

		' Every face starts unplaced and uncoloured (-1), with all its edges free for attachment.
		For nCur = 0 To nSides - 1
			sides(nCur) = New PuzzleSide
			sides(nCur).bPlaced = False
			sides(nCur).dwValue = -1
			sides(nCur).nFreeSides = nNumSides
			For m = 0 To nNumSides - 1
				sides(nCur).aPos(m) = -1
			Next
		Next

		' Each aPos row lists that face's neighbours in edge order around the face; the placement
		' step below looks up the shared edge in both faces' rows.
		Select Case nFigureType
			Case FIGURE_TETRAHEDRON
				sides(0).aPos(0) = 3
				sides(0).aPos(1) = 2
				sides(0).aPos(2) = 1
				sides(1).aPos(0) = 3
				sides(1).aPos(1) = 0
				sides(1).aPos(2) = 2
				sides(2).aPos(0) = 3
				sides(2).aPos(1) = 1
				sides(2).aPos(2) = 0
				sides(3).aPos(0) = 2
				sides(3).aPos(1) = 0
				sides(3).aPos(2) = 1
				If bEasy Then
					' Easy mode fixes the start face and its first links, so the net's shape
					' varies only through the random attachments that follow.
					nStart = 3
					nFixedLinks(0, 0) = 3
					nFixedLinks(0, 1) = 0
					nFixedLinks(1, 0) = 3
					nFixedLinks(1, 1) = 1
					nFixedCount = 2
				Else
					' Hard tetrahedron: face 2 starts, and two of the faces 0, 1 and 3, picked by
					' four random swaps, are forced onto it.
					nStart = 2
					Dim nRandomSides() As Integer = {0, 1, 3}
					For k = 0 To 3
						Dim nSrc As Integer = m_RandomGenerator.Next(0, 3)
						Dim nDst As Integer = m_RandomGenerator.Next(0, 3)
						Dim nSwap As Integer = nRandomSides(nSrc)
						nRandomSides(nSrc) = nRandomSides(nDst)
						nRandomSides(nDst) = nSwap
					Next
					nFixedLinks(0, 0) = 2
					nFixedLinks(0, 1) = nRandomSides(0)
					nFixedLinks(1, 0) = 2
					nFixedLinks(1, 1) = nRandomSides(1)
					nFixedCount = 2
				End If
				' The preset colours put colour 2 on a face whose aPos neighbours carry colours 0
				' and 1 in the order that Generate's rejection test looks for: face 3 has
				' neighbours 2, 0, 1, which hold an open face, colour 0 and colour 1.
				If bSetColors Then
					sides(0).dwValue = nColors(0)
					sides(1).dwValue = nColors(1)
					sides(3).dwValue = nColors(2)
				End If
			Case FIGURE_CUBE
				sides(0).aPos(0) = 3
				sides(0).aPos(1) = 4
				sides(0).aPos(2) = 1
				sides(0).aPos(3) = 5
				sides(1).aPos(0) = 0
				sides(1).aPos(1) = 4
				sides(1).aPos(2) = 2
				sides(1).aPos(3) = 5
				sides(2).aPos(0) = 1
				sides(2).aPos(1) = 4
				sides(2).aPos(2) = 3
				sides(2).aPos(3) = 5
				sides(3).aPos(0) = 2
				sides(3).aPos(1) = 4
				sides(3).aPos(2) = 0
				sides(3).aPos(3) = 5
				sides(4).aPos(0) = 1
				sides(4).aPos(1) = 0
				sides(4).aPos(2) = 3
				sides(4).aPos(3) = 2
				sides(5).aPos(0) = 0
				sides(5).aPos(1) = 1
				sides(5).aPos(2) = 2
				sides(5).aPos(3) = 3
				If bEasy Then
					nStart = 4
					nFixedLinks(0, 0) = 4
					nFixedLinks(0, 1) = 0
					nFixedLinks(1, 0) = 4
					nFixedLinks(1, 1) = 1
					nFixedCount = 2
				Else
					' Hard cube: one of three fixed start faces, each with two forced links.
					Select Case m_RandomGenerator.Next(0, 3)
						Case 0
							nStart = 2
							nFixedLinks(0, 0) = 2
							nFixedLinks(0, 1) = 1
							nFixedLinks(1, 0) = 2
							nFixedLinks(1, 1) = 4
						Case 1
							nStart = 3
							nFixedLinks(0, 0) = 3
							nFixedLinks(0, 1) = 0
							nFixedLinks(1, 0) = 3
							nFixedLinks(1, 1) = 4
						Case 2
							nStart = 5
							nFixedLinks(0, 0) = 5
							nFixedLinks(0, 1) = 0
							nFixedLinks(1, 0) = 5
							nFixedLinks(1, 1) = 1
					End Select
					nFixedCount = 2
				End If
				If bSetColors Then
					sides(0).dwValue = nColors(0)
					sides(1).dwValue = nColors(1)
					' Face 4 gets colour 2, and its neighbours 1 and 0 come first in its aPos,
					' matching the cube's reversed pair test.
					sides(4).dwValue = nColors(2)
				End If
			Case FIGURE_TETRAHEDRON2
				sides(0).aPos(0) = 1
				sides(0).aPos(1) = 3
				sides(0).aPos(2) = 2
				sides(1).aPos(0) = 0
				sides(1).aPos(1) = 2
				sides(1).aPos(2) = 4
				sides(2).aPos(0) = 1
				sides(2).aPos(1) = 0
				sides(2).aPos(2) = 5
				sides(3).aPos(0) = 0
				sides(3).aPos(1) = 4
				sides(3).aPos(2) = 5
				sides(4).aPos(0) = 3
				sides(4).aPos(1) = 1
				sides(4).aPos(2) = 5
				sides(5).aPos(0) = 2
				sides(5).aPos(1) = 3
				sides(5).aPos(2) = 4
				If bEasy Then
					nStart = 0
					nFixedLinks(0, 0) = 0
					nFixedLinks(0, 1) = 1
					nFixedLinks(1, 0) = 0
					nFixedLinks(1, 1) = 3
					nFixedCount = 2
				Else
					nStart = 2
					nFixedLinks(0, 0) = 2
					nFixedLinks(0, 1) = 0
					nFixedCount = 1
					' Face 0 may then take one attachment fewer than its three edges allow.
					sides(0).nFreeSides = 2
				End If
				If bSetColors Then
					sides(1).dwValue = nColors(0)
					sides(3).dwValue = nColors(1)
					sides(0).dwValue = nColors(2)
				End If
			Case FIGURE_OCTAHEDRON
				sides(0).aPos(0) = 4
				sides(0).aPos(1) = 3
				sides(0).aPos(2) = 1
				sides(1).aPos(0) = 5
				sides(1).aPos(1) = 0
				sides(1).aPos(2) = 2
				sides(2).aPos(0) = 6
				sides(2).aPos(1) = 1
				sides(2).aPos(2) = 3
				sides(3).aPos(0) = 7
				sides(3).aPos(1) = 2
				sides(3).aPos(2) = 0
				sides(4).aPos(0) = 0
				sides(4).aPos(1) = 5
				sides(4).aPos(2) = 7
				sides(5).aPos(0) = 1
				sides(5).aPos(1) = 6
				sides(5).aPos(2) = 4
				sides(6).aPos(0) = 2
				sides(6).aPos(1) = 7
				sides(6).aPos(2) = 5
				sides(7).aPos(0) = 3
				sides(7).aPos(1) = 4
				sides(7).aPos(2) = 6
				If bEasy Then
					nStart = 1
					nFixedLinks(0, 0) = 1
					nFixedLinks(0, 1) = 0
					nFixedLinks(1, 0) = 1
					nFixedLinks(1, 1) = 2
					nFixedLinks(2, 0) = 1
					nFixedLinks(2, 1) = 5
					nFixedCount = 3
				Else
					nStart = 7
					' Hard octahedra have no forced links; face 1 may take only two attachments.
					sides(1).nFreeSides = 2
				End If
				If bSetColors Then
					sides(0).dwValue = nColors(0)
					sides(1).dwValue = nColors(1)
					sides(2).dwValue = nColors(2)
					' Face 1 holds colour 1, and its neighbours 5, 0, 2 carry colours 3, 0, 2, one
					' of the rotations Generate tests.
					sides(5).dwValue = nColors(3)
				End If
			Case FIGURE_OCTAHEDRON2
				sides(0).aPos(0) = 4
				sides(0).aPos(1) = 1
				sides(0).aPos(2) = 5
				sides(1).aPos(0) = 0
				sides(1).aPos(1) = 2
				sides(1).aPos(2) = 6
				sides(2).aPos(0) = 1
				sides(2).aPos(1) = 3
				sides(2).aPos(2) = 7
				sides(3).aPos(0) = 2
				sides(3).aPos(1) = 4
				sides(3).aPos(2) = 8
				sides(4).aPos(0) = 3
				sides(4).aPos(1) = 0
				sides(4).aPos(2) = 9
				sides(5).aPos(0) = 0
				sides(5).aPos(1) = 6
				sides(5).aPos(2) = 9
				sides(6).aPos(0) = 1
				sides(6).aPos(1) = 7
				sides(6).aPos(2) = 5
				sides(7).aPos(0) = 2
				sides(7).aPos(1) = 8
				sides(7).aPos(2) = 6
				sides(8).aPos(0) = 3
				sides(8).aPos(1) = 9
				sides(8).aPos(2) = 7
				sides(9).aPos(0) = 4
				sides(9).aPos(1) = 5
				sides(9).aPos(2) = 8
				If bEasy Then
					nStart = 1
					nFixedLinks(0, 0) = 1
					nFixedLinks(0, 1) = 0
					nFixedLinks(1, 0) = 1
					nFixedLinks(1, 1) = 2
					nFixedLinks(2, 0) = 1
					nFixedLinks(2, 1) = 6
					nFixedCount = 3
				Else
					nStart = 3
					sides(1).nFreeSides = 2
				End If
				If bSetColors Then
					sides(0).dwValue = nColors(0)
					sides(1).dwValue = nColors(1)
					sides(2).dwValue = nColors(2)
					sides(6).dwValue = nColors(3)
				End If
		End Select

		'	Place the first side
		sides(nStart).bPlaced = True
		' The start face sits at grid cell (0, 0) with a random mirror and rotation. A mirrored
		' triangle moves to x = 1 so that the parity of x + y in redraw_All still gives its
		' pointing direction.
		sides(nStart).x = 0
		sides(nStart).y = 0
		sides(nStart).bFlipped = (m_RandomGenerator.Next(0, 2) = 0)
		sides(nStart).nOffset = m_RandomGenerator.Next(0, nNumSides)
		If sides(nStart).bFlipped Then
			sides(nStart).x += 1
		End If

		'	Attach all other sides one by one
		For k = 1 To nSides - 1
			' Forced links are used first, in table order; the faces after them are picked at
			' random.
			If k - 1 < nFixedCount Then
				nCur = nFixedLinks(k - 1, 1)
				nParent = nFixedLinks(k - 1, 0)
			Else
				' Random mode picks any unplaced face, then one of its placed neighbours with a
				' free edge; if there is none, it draws again.
				Dim nFree(nSides - 1) As Integer
				Dim nFreeCount As Integer = 0
				For nCur = 0 To nSides - 1
					If Not sides(nCur).bPlaced Then
						nFree(nFreeCount) = nCur
						nFreeCount += 1
					End If
				Next
SelectAgain:
				nCur = nFree(m_RandomGenerator.Next(0, nFreeCount))
				Dim nParents(nNumSides - 1) As Integer
				Dim nParentCount As Integer = 0
				For m = 0 To nNumSides - 1
					nParent = sides(nCur).aPos(m)
					If sides(nParent).bPlaced And sides(nParent).nFreeSides > 0 Then
						nParents(nParentCount) = nParent
						nParentCount += 1
					End If
				Next
				' Retries until the drawn face touches the placed part of the net.
				If nParentCount = 0 Then GoTo SelectAgain
				nParent = nParents(m_RandomGenerator.Next(0, nParentCount))
			End If

			' nLinkFrom is the parent's edge toward the child, turned into a grid direction by the
			' parent's rotation; nLinkTo is the child's own edge toward the parent.
			For m = 0 To nNumSides - 1
				If sides(nParent).aPos(m) = nCur Then
					nLinkFrom = m
					Exit For
				End If
			Next
			nLinkFrom = (nLinkFrom + sides(nParent).nOffset) Mod nNumSides
			For m = 0 To nNumSides - 1
				If sides(nCur).aPos(m) = nParent Then
					nLinkTo = m
					Exit For
				End If
			Next

			' Each link uses up one edge on both faces, and that is what the nFreeSides limits
			' count.
			sides(nCur).nFreeSides -= 1
			sides(nParent).nFreeSides -= 1

			If nFigureType <> FIGURE_CUBE Then
				sides(nCur).bPlaced = True
				sides(nCur).bFlipped = Not sides(nParent).bFlipped
				' A triangle child is mirrored relative to its parent, and its rotation puts its
				' edge nLinkTo on direction nLinkFrom in the mirrored frame, which points back at
				' the parent. Adding nNumSides * 4 keeps the dividend positive, because Mod keeps
				' its sign: nLinkFrom 0 and nLinkTo 2 give (12 + 0 - 2) Mod 3 = 1.
				sides(nCur).nOffset = (nNumSides * 4 + nLinkFrom - nLinkTo) Mod nNumSides
				' For an unmirrored parent, direction 0 is x - 1, 1 is y - 1 and 2 is y + 1; a
				' mirrored parent reverses each direction.
				If Not sides(nParent).bFlipped Then
					Select Case nLinkFrom
						Case 0
							sides(nCur).x = sides(nParent).x - 1
							sides(nCur).y = sides(nParent).y
						Case 1
							sides(nCur).x = sides(nParent).x
							sides(nCur).y = sides(nParent).y - 1
						Case 2
							sides(nCur).x = sides(nParent).x
							sides(nCur).y = sides(nParent).y + 1
					End Select
				Else
					Select Case nLinkFrom
						Case 0
							sides(nCur).x = sides(nParent).x + 1
							sides(nCur).y = sides(nParent).y
						Case 1
							sides(nCur).x = sides(nParent).x
							sides(nCur).y = sides(nParent).y + 1
						Case 2
							sides(nCur).x = sides(nParent).x
							sides(nCur).y = sides(nParent).y - 1
					End Select
				End If
			Else
				sides(nCur).bPlaced = True
				' Square directions are 0 left, 1 up, 2 right and 3 down, and the child's edge
				' toward the parent must face the opposite way, hence nLinkTo + 2. Parent edge 1
				' (up) and child edge 3 give (16 + 1 - 5) Mod 4 = 0, so child edge 3 points down,
				' back at the parent.
				sides(nCur).nOffset = (nNumSides * 4 + nLinkFrom - (nLinkTo + 2)) Mod nNumSides
				Select Case nLinkFrom
					Case 0
						sides(nCur).x = sides(nParent).x - 1
						sides(nCur).y = sides(nParent).y
					Case 1
						sides(nCur).x = sides(nParent).x
						sides(nCur).y = sides(nParent).y - 1
					Case 2
						sides(nCur).x = sides(nParent).x + 1
						sides(nCur).y = sides(nParent).y
					Case 3
						sides(nCur).x = sides(nParent).x
						sides(nCur).y = sides(nParent).y + 1
				End Select
			End If
		Next

		'	Paint remaining sides with the least used colour that no neighbour has
		Dim nColorUsage(nColorCount) As Integer
		' Usage counts start from the preset colours so the greedy pass balances around them.
		For m = 0 To nColorCount - 1
			nColorUsage(m) = 0
		Next
		For nCur = 0 To nSides - 1
			If sides(nCur).dwValue >= 0 Then
				nColorUsage(sides(nCur).dwValue) += 1
			End If
		Next
		' Each pass colours one random uncoloured face with a colour that none of its neighbours
		' on the solid has, not only its net neighbours. It prefers the least used colour and, on
		' ties, the lowest index. On a tetrahedron every face touches the other three, so its four
		' faces end with four different colours.
		Do
			Dim nUncolored(nSides - 1) As Integer
			Dim nUncoloredCount As Integer = 0
			For nCur = 0 To nSides - 1
				If sides(nCur).dwValue < 0 Then
					nUncolored(nUncoloredCount) = nCur
					nUncoloredCount += 1
				End If
			Next
			If nUncoloredCount = 0 Then Exit Do

			nCur = nUncolored(m_RandomGenerator.Next(0, nUncoloredCount))
			Dim nBestColor As Integer = -1
			For nColor As Integer = 0 To nColorCount - 1
				Dim bUsed As Boolean = False
				For m = 0 To nNumSides - 1
					If nColor = sides(sides(nCur).aPos(m)).dwValue Then
						bUsed = True
						Exit For
					End If
				Next
				If Not bUsed Then
					If nBestColor < 0 Then
						nBestColor = nColor
					ElseIf nColorUsage(nColor) < nColorUsage(nBestColor) Then
						nBestColor = nColor
					End If
				End If
			Next
			sides(nCur).dwValue = nBestColor
			nColorUsage(nBestColor) += 1
		Loop

		Return sides
	End Function

	''' <summary>
	''' Repaints the whole control into a fresh bitmap of its current size: first the yellow figure
	''' area with the visible 3D faces, then the button grid with every net at one common scale,
	''' then any pending result image. It also rebuilds m_ButtonRects for hit testing.
	''' </summary>
	Private Sub redraw_All()
		Dim nBorder As Integer, y As Integer, i As Integer, j As Integer

		m_bNeedRedraw = False

		' The old buffer and its Graphics are released before new ones of the current size are
		' made.
		If Not (m_gPaintBuf Is Nothing) Then m_gPaintBuf.Dispose()
		If Not (m_imgPaintBuf Is Nothing) Then m_imgPaintBuf.Dispose()

		m_imgPaintBuf = New Bitmap(Width, Height)
		m_gPaintBuf = Graphics.FromImage(m_imgPaintBuf)

		m_gPaintBuf.Clear(Color.LightGreen)

		'	Calculate background rectangle and the area left for the buttons
		Dim nSpace As Integer = 6
		' With Height 400 and the default 45%, nTop = 400 * 45 / 100 - 12 = 168 pixels for the
		' figure area, and the buttons get 400 - 168 - 18 = 214.
		Dim LeftShift As Integer = nSpace
		Dim RightShift As Integer = nSpace
		Dim BottomShift As Integer = nSpace

		Dim nTop As Integer = CInt(Height * m_nHeightPercent / 100 - LeftShift - RightShift)
		Dim nSolveButtonsGroupHeight As Integer = Height - nTop - LeftShift - RightShift - BottomShift

		' Figure3DLeft and Figure3DTop hold the outline's vertices relative to the figure's
		' top-left corner. Each row of Figure3DSidesList lists the vertices of one visible face,
		' and index counts the rows filled.
		Dim Figure3DSidesList(3, 3) As Integer
		Dim Figure3DLeft(15) As Integer
		Dim Figure3DTop(15) As Integer

		'
		' calculate solution figure
		'
		Dim index As Integer = 0
		' The figure is 20 pixels shorter than the area, and each figure sets its width as a
		' fraction of that height: 168 - 20 = 148 gives a tetrahedron width of CInt(148 * 0.8) =
		' 118.
		Dim w As Integer = nTop - 20
		Dim num3DFigureSides As Integer
		Dim Figure3DWidth As Integer
		Select Case (m_SolCounter.nFigureType)
			Case FIGURE_TETRAHEDRON
				Dim nFigHeight As Integer = w
				Dim nFigWidth As Integer = CInt(w * 0.8)
				Figure3DLeft(0) = CInt(nFigWidth / 2)
				Figure3DTop(0) = 0
				Figure3DLeft(1) = 0
				Figure3DTop(1) = nFigHeight
				Figure3DLeft(2) = nFigWidth
				Figure3DTop(2) = nFigHeight
				Figure3DLeft(3) = CInt(nFigWidth / 2)
				Figure3DTop(3) = CInt(nFigHeight * 0.75)
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 1
				Figure3DSidesList(index, 2) = 3
				index += 1
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 2
				Figure3DSidesList(index, 2) = 3
				index += 1
				Figure3DSidesList(index, 0) = 1
				Figure3DSidesList(index, 1) = 2
				Figure3DSidesList(index, 2) = 3
				index += 1
				num3DFigureSides = 3
				Figure3DWidth = nFigWidth
				w = nFigHeight
			Case FIGURE_CUBE
				Dim nFigHeight As Integer = w
				Dim nFigWidth As Integer = CInt(w * 0.9)
				Dim nDepth As Integer = CInt(nFigHeight * 0.15)
				Figure3DLeft(0) = 0
				Figure3DTop(0) = nDepth
				Figure3DLeft(1) = CInt(nFigWidth / 2)
				Figure3DTop(1) = 0
				Figure3DLeft(2) = nFigWidth
				Figure3DTop(2) = nDepth
				Figure3DLeft(3) = CInt(nFigWidth / 2)
				Figure3DTop(3) = nDepth * 2
				Figure3DLeft(4) = 0
				Figure3DTop(4) = nFigHeight - nDepth
				Figure3DLeft(5) = CInt(nFigWidth / 2)
				Figure3DTop(5) = nFigHeight
				Figure3DLeft(6) = nFigWidth
				Figure3DTop(6) = nFigHeight - nDepth
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 3
				Figure3DSidesList(index, 2) = 5
				Figure3DSidesList(index, 3) = 4
				index += 1
				Figure3DSidesList(index, 0) = 3
				Figure3DSidesList(index, 1) = 2
				Figure3DSidesList(index, 2) = 6
				Figure3DSidesList(index, 3) = 5
				index += 1
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 1
				Figure3DSidesList(index, 2) = 2
				Figure3DSidesList(index, 3) = 3
				index += 1
				num3DFigureSides = 4
				Figure3DWidth = nFigWidth
				w = nFigHeight
			Case FIGURE_TETRAHEDRON2
				Dim nFigHeight As Integer = w
				Dim nFigWidth As Integer = CInt(w * 0.83)
				Figure3DLeft(0) = CInt(nFigWidth * 0.43)
				Figure3DTop(0) = 0
				Figure3DLeft(1) = 0
				Figure3DTop(1) = CInt(nFigHeight * 0.45)
				Figure3DLeft(2) = CInt(nFigWidth * 0.95)
				Figure3DTop(2) = CInt(nFigHeight * 0.66)
				Figure3DLeft(3) = nFigWidth
				Figure3DTop(3) = CInt(nFigHeight * 0.2)
				Figure3DLeft(4) = CInt(nFigWidth * 0.47)
				Figure3DTop(4) = nFigHeight
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 2
				Figure3DSidesList(index, 2) = 3
				index += 1
				Figure3DSidesList(index, 0) = 1
				Figure3DSidesList(index, 1) = 2
				Figure3DSidesList(index, 2) = 4
				index += 1
				Figure3DSidesList(index, 0) = 1
				Figure3DSidesList(index, 1) = 0
				Figure3DSidesList(index, 2) = 2
				index += 1
				num3DFigureSides = 3
				Figure3DWidth = nFigWidth
				w = nFigHeight
			Case FIGURE_OCTAHEDRON
				Dim nFigHeight As Integer = w
				Dim nFigWidth As Integer = CInt(w * 0.8)
				Figure3DLeft(0) = CInt(nFigWidth * 0.55)
				Figure3DTop(0) = 0
				Figure3DLeft(1) = 2
				Figure3DTop(1) = CInt(nFigHeight * 0.6)
				Figure3DLeft(2) = nFigWidth
				Figure3DTop(2) = CInt(nFigHeight * 0.6)
				Figure3DLeft(3) = CInt(nFigWidth * 0.55)
				Figure3DTop(3) = nFigHeight
				Figure3DLeft(4) = 0
				Figure3DTop(4) = CInt(nFigHeight / 4)
				Figure3DLeft(5) = CInt(nFigWidth * 0.9)
				Figure3DTop(5) = CInt(nFigHeight / 4)
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 1
				Figure3DSidesList(index, 2) = 4
				index += 1
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 1
				Figure3DSidesList(index, 2) = 2
				index += 1
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 2
				Figure3DSidesList(index, 2) = 5
				index += 1
				Figure3DSidesList(index, 0) = 1
				Figure3DSidesList(index, 1) = 2
				Figure3DSidesList(index, 2) = 3
				index += 1
				num3DFigureSides = 3
				Figure3DWidth = nFigWidth
				w = nFigHeight
			Case FIGURE_OCTAHEDRON2
				Dim nFigHeight As Integer = w
				Dim nFigWidth As Integer = w
				Figure3DLeft(0) = CInt(nFigWidth * 0.55)
				Figure3DTop(0) = 0
				Figure3DLeft(1) = 5
				Figure3DTop(1) = CInt(nFigHeight * 0.6)
				Figure3DLeft(2) = nFigWidth
				Figure3DTop(2) = CInt(nFigHeight * 0.6)
				Figure3DLeft(3) = CInt(nFigWidth * 0.55)
				Figure3DTop(3) = nFigHeight
				Figure3DLeft(4) = 0
				Figure3DTop(4) = CInt(nFigHeight / 4)
				Figure3DLeft(5) = CInt(nFigWidth * 0.95)
				Figure3DTop(5) = CInt(nFigHeight / 4)
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 1
				Figure3DSidesList(index, 2) = 4
				index += 1
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 1
				Figure3DSidesList(index, 2) = 2
				index += 1
				Figure3DSidesList(index, 0) = 0
				Figure3DSidesList(index, 1) = 2
				Figure3DSidesList(index, 2) = 5
				index += 1
				Figure3DSidesList(index, 0) = 1
				Figure3DSidesList(index, 1) = 2
				Figure3DSidesList(index, 2) = 3
				index += 1
				num3DFigureSides = 3
				Figure3DWidth = nFigWidth
				w = nFigHeight
		End Select

		'	Draw back-ground
		Dim rectBackGround As New System.Drawing.Rectangle(LeftShift, LeftShift, Width - LeftShift * 2, nTop)
		' The figure is centred horizontally in the control and vertically inside the yellow area.
		m_gPaintBuf.FillRectangle(m_BrushYellow, rectBackGround)
		m_gPaintBuf.DrawRectangle(m_penBlack, rectBackGround)

		' 
		'	Draw all visible sides of the solution figure
		'
		For j = 0 To index - 1
			Dim figurePoints(num3DFigureSides - 1) As Drawing.Point
			For i = 0 To num3DFigureSides - 1
				figurePoints(i) = New Drawing.Point( _
									CInt((Width - Figure3DWidth) / 2 + Figure3DLeft(Figure3DSidesList(j, i))), _
									CInt(LeftShift + (nTop - w) / 2 + Figure3DTop(Figure3DSidesList(j, i))))
			Next
			' Visible face j is filled with permutation colour j, the colours Generate preset on
			' the answer net.
			m_gPaintBuf.FillPolygon(m_bgBrushValues(m_SolCounter.figure3DColors(j)), figurePoints)
			m_gPaintBuf.DrawPolygon(m_penDarkGreen, figurePoints)
		Next

		'
		'	Draw all buttons
		'
		Dim nNumFigures As Integer = num_SolutionSides(m_SolCounter.nFigureType)
		Dim nButtonSpaceX As Integer = nSpace
		Dim nButtonSpaceY As Integer = nSpace
		' Buttons leave 6-pixel gaps: with Width 240 and 3 columns, (240 - 4 * 6) / 3 = 72 pixels
		' wide. Horizontally the gaps include both outer edges; vertically they count only the
		' gaps between rows.
		Dim nButtonSizeX As Integer = CInt((Width - (m_nButtonColumns + 1) * nButtonSpaceX) / m_nButtonColumns)
		Dim nButtonSizeY As Integer = CInt((nSolveButtonsGroupHeight - (m_nButtonRows - 1) * nButtonSpaceY) / m_nButtonRows)
		'	Center figures (borders)
		nBorder = CInt(Math.Max(nButtonSizeY * 0.1, 4))
		' Inner area left after a border of 10% of the button height, with a 4-pixel minimum.
		Dim bButtonFigureSizeX As Integer = nButtonSizeX - nBorder * 2
		Dim bButtonFigureSizeY As Integer = nButtonSizeY - nBorder * 2

		Dim nMinmalCoefficient As Integer = 1000000
		Dim nButtonMinX(m_SolCounter.count - 1) As Integer
		Dim nButtonMinY(m_SolCounter.count - 1) As Integer
		Dim nButtonWidth(m_SolCounter.count - 1) As Double
		Dim nButtonHeight(m_SolCounter.count - 1) As Double

		' Finds one common scale for all buttons. Each net's extent in grid cells is measured, and
		' triangle nets are converted using cos 30 degrees per column and half a cell per row. The
		' largest cell size that fits the net's button, with its rotation applied, is taken, and
		' the smallest of these across buttons wins.
		For i = 0 To m_SolCounter.count - 1

			Dim nSideMinX As Integer = 1000000
			Dim nSideMaxX As Integer = 0
			Dim nSideMinY As Integer = 1000000
			Dim nSideMaxY As Integer = 0
			For j = 0 To nNumFigures - 1
				If (m_SolCounter.x(i, j) < nSideMinX) Then
					nSideMinX = m_SolCounter.x(i, j)
				End If
				If (m_SolCounter.x(i, j) > nSideMaxX) Then
					nSideMaxX = m_SolCounter.x(i, j)
				End If
				If (m_SolCounter.y(i, j) < nSideMinY) Then
					nSideMinY = m_SolCounter.y(i, j)
				End If
				If (m_SolCounter.y(i, j) > nSideMaxY) Then
					nSideMaxY = m_SolCounter.y(i, j)
				End If
			Next
			nButtonMinX(i) = nSideMinX
			nButtonMinY(i) = nSideMinY

			' A triangle net over x 0 to 3 and y 0 to 2 is 4 * 0.866 = 3.46 cells wide and 2 / 2 +
			' 1 = 2 cells tall.
			nButtonWidth(i) = nSideMaxX - nSideMinX + 1
			nButtonHeight(i) = nSideMaxY - nSideMinY

			If (m_SolCounter.nFigureType <> FIGURE_CUBE) Then
				nButtonWidth(i) *= Math.Cos(Math.PI / 6)
				nButtonHeight(i) /= 2
			End If
			nButtonHeight(i) += 1

			Dim bTempMin As Integer
			If Not m_SolCounter.swapXY(i) Then
				bTempMin = CInt(System.Math.Min(bButtonFigureSizeX / nButtonWidth(i), bButtonFigureSizeY / nButtonHeight(i)))
			Else
				bTempMin = CInt(System.Math.Min(bButtonFigureSizeX / nButtonHeight(i), bButtonFigureSizeY / nButtonWidth(i)))
			End If
			' The minimum later has its lowest bit cleared so that halving it is exact: 37 becomes
			' 36.
			If (bTempMin < nMinmalCoefficient) Then
				nMinmalCoefficient = bTempMin
			End If
		Next
		' make the coefficient even
		nMinmalCoefficient = nMinmalCoefficient And Not 1

		Dim nCurrentLine As Integer = 0
		Dim nCurrentColumn As Integer = 0

		'	Remove rectangles of previously drawn buttons
		m_ButtonRects.Clear()

		' Buttons fill rows left to right, and each row is centred on its own count, so with 5
		' buttons in 3 columns the second row's 2 buttons sit centred.
		For i = 0 To m_SolCounter.count - 1
			'	calculate count of buttons in the current line
			Dim nLastX As Integer = m_nButtonColumns

			If (m_SolCounter.count - nCurrentLine * m_nButtonColumns) < nLastX Then
				nLastX = m_SolCounter.count - nCurrentLine * m_nButtonColumns
			End If

			'	Calculate button rectangle	
			Dim buttonRect As Rectangle = New Rectangle( _
						(Width - nLastX * nButtonSizeX - (nLastX - 1) * nButtonSpaceX) \ 2 _
						+ nCurrentColumn * nButtonSizeX + nCurrentColumn * nButtonSpaceX, _
						LeftShift + nTop + RightShift + nCurrentLine * (nButtonSizeY + nButtonSpaceY), _
						nButtonSizeX, nButtonSizeY)

			' Stored in button order, matching the index that mouseDown_Control compares with
			' nValidFigure.
			m_ButtonRects.Add(buttonRect)

			If (i = m_nPressedButton) Then
				m_gPaintBuf.FillRectangle(m_BrushLeaf, buttonRect)
			Else
				m_gPaintBuf.FillRectangle(m_BrushLightGreen, buttonRect)
			End If
			m_gPaintBuf.DrawRectangle(m_penBlack, buttonRect)

			'	Init loop cycle to draw button figure
			Dim nFigureWidth As Integer = CInt(nButtonWidth(i) * nMinmalCoefficient)
			' Net size in pixels at the common scale, used to centre the net in its button.
			Dim nFigureHeight As Integer = CInt(nButtonHeight(i) * nMinmalCoefficient)

			For j = 0 To nNumFigures - 1
				'	Coordinates of begin point 
				Dim nLeft As Integer = buttonRect.Left + (buttonRect.Width - nFigureWidth) \ 2
				Dim nTop2 As Integer = buttonRect.Top + (buttonRect.Height - nFigureHeight) \ 2

				Dim side3D() As Drawing.Point
				If (m_SolCounter.nFigureType <> FIGURE_CUBE) Then
					' Triangles step nTriWidth across and half the scale down. The parity of x + y
					' decides whether one points right or left, which matches generate_AnswerShape
					' mirroring every child of a face.
					Dim nTriWidth As Integer = CInt(nMinmalCoefficient * System.Math.Cos(Math.PI / 6))
					Dim nPx As Integer = nLeft + _
						(m_SolCounter.x(i, j) - nButtonMinX(i)) * nTriWidth
					Dim nPy As Integer = nTop2 + _
						(m_SolCounter.y(i, j) - nButtonMinY(i)) * (nMinmalCoefficient \ 2)

					side3D = New Drawing.Point(2) {}

					Dim bFigureDirection As Boolean = Not (m_SolCounter.x(i, j) Mod 2 = 0)
					If (m_SolCounter.y(i, j) Mod 2) <> 0 Then bFigureDirection = Not bFigureDirection

					If Not bFigureDirection Then
						side3D(0) = New Drawing.Point(nPx, nPy)
						side3D(1) = New Drawing.Point(nPx, nPy + nMinmalCoefficient)
						side3D(2) = New Drawing.Point(nPx + nTriWidth, nPy + nMinmalCoefficient \ 2)
					Else
						side3D(0) = New Drawing.Point(nPx, nPy + nMinmalCoefficient \ 2)
						side3D(1) = New Drawing.Point(nPx + nTriWidth, nPy)
						side3D(2) = New Drawing.Point(nPx + nTriWidth, nPy + nMinmalCoefficient)
					End If
				Else
					Dim nPx As Integer = nLeft + (m_SolCounter.x(i, j) - nButtonMinX(i)) * nMinmalCoefficient
					Dim nPy As Integer = nTop2 + (m_SolCounter.y(i, j) - nButtonMinY(i)) * nMinmalCoefficient

					side3D = New Drawing.Point(3) {}

					side3D(0) = New Drawing.Point(nPx, nPy)
					side3D(1) = New Drawing.Point(nPx + nMinmalCoefficient, nPy)
					side3D(2) = New Drawing.Point(nPx + nMinmalCoefficient, nPy + nMinmalCoefficient)
					side3D(3) = New Drawing.Point(nPx, nPy + nMinmalCoefficient)
				End If

				' A rotated button turns each point 90 degrees clockwise within the net's box and
				' recentres it with width and height exchanged, so the net's top-left corner moves
				' to the top-right of the new box.
				If m_SolCounter.swapXY(i) Then
					Dim nTemp1 As Integer = buttonRect.Left + (buttonRect.Width - nFigureHeight) \ 2
					Dim nTemp2 As Integer = buttonRect.Top + (buttonRect.Height - nFigureWidth) \ 2

					For y = 0 To side3D.GetUpperBound(0)
						Dim nDx As Integer = side3D(y).X - nLeft
						Dim nDy As Integer = side3D(y).Y - nTop2

						side3D(y).X = nTemp1 + nFigureHeight - nDy
						side3D(y).Y = nTemp2 + nDx
					Next
				End If

				' The colour index selects one of the five brushes filled in the constructor.
				m_gPaintBuf.FillPolygon(m_bgBrushValues(m_SolCounter.colors(i, j)), side3D)
				m_gPaintBuf.DrawPolygon(m_penDarkGreen, side3D)
			Next

			nCurrentColumn += 1
			If nCurrentColumn >= m_nButtonColumns Then
				nCurrentColumn = 0
				nCurrentLine += 1
			End If
		Next

		' The pending result image is drawn centred from its 128-pixel source square, scaled to
		' 256 pixels in large screen mode or 128 in small mode; with neither mode set it is not
		' drawn.
		If (Not m_imgResultImg Is Nothing) Then
			If (Globals.ScreenMode.bLarge) Then
				m_gPaintBuf.DrawImage( _
						m_imgResultImg, _
						New Rectangle( _
							CInt((Width - 256) / 2), _
							CInt((Height - 256) / 2), _
							256, _
							256 _
						), _
						0, 0, 128, 128, _
						GraphicsUnit.Pixel, _
						Globals.iaTransparent)
			ElseIf (Globals.ScreenMode.bSmall) Then
				m_gPaintBuf.DrawImage(m_imgResultImg, _
					New Rectangle( _
						CInt((Width - 128) / 2), _
						CInt((Height - 128) / 2), _
						128, _
						128 _
					), _
					0, 0, 128, 128, _
					GraphicsUnit.Pixel, _
					Globals.iaTransparent)
			End If
		End If
	End Sub

	''' <summary>
	''' Number of faces in each figure's net, which is also the count of PuzzleSide entries and
	''' Solution columns used; an unknown code gives 0.
	''' </summary>
	Private Function num_SolutionSides(ByVal nFigureType As Integer) As Integer
		Dim num_Sides As Integer
		Select Case (nFigureType)
			Case FIGURE_TETRAHEDRON
				num_Sides = 4
			Case FIGURE_CUBE
				num_Sides = 6
			Case FIGURE_TETRAHEDRON2
				num_Sides = 6
			Case FIGURE_OCTAHEDRON
				num_Sides = 8
			Case FIGURE_OCTAHEDRON2
				num_Sides = MAX_SHAPES
		End Select
		Return num_Sides
	End Function

	''' <summary>
	''' Number of colours available to a figure's net; Generate's permutation has this length, and
	''' at least four entries are needed for the 3D colours taken from it.
	''' </summary>
	Private Function num_SolutionBaseSides(ByVal nFigureType As Integer) As Integer
		Dim num_BaseSides As Integer
		Select Case (nFigureType)
			Case FIGURE_TETRAHEDRON
				num_BaseSides = 4
			Case FIGURE_CUBE
				num_BaseSides = 5
			Case FIGURE_TETRAHEDRON2
				num_BaseSides = 5
			Case FIGURE_OCTAHEDRON
				num_BaseSides = 4
			Case FIGURE_OCTAHEDRON2
				num_BaseSides = 4
		End Select
		Return num_BaseSides
	End Function

	''' <summary>
	''' Ends the pressed highlight by stopping the click timer and, if a button is highlighted,
	''' clearing it and scheduling a repaint. It runs on mouse release, on the click timer's tick
	''' and before every new press.
	''' </summary>
	Private Sub eat_Click()
		On Error Resume Next

		ClickTimer.Enabled = False
		If (m_nPressedButton < 0) Then Return
		m_nPressedButton = -1
		m_bNeedRedraw = True
		Invalidate()
	End Sub

	''' <summary>
	''' Stops both timers; a result that ResultTimer has not reported yet is then never raised.
	''' </summary>
	Public Sub DisableTimers()
		ResultTimer.Enabled = False
		ClickTimer.Enabled = False
	End Sub

	''' <summary>
	''' One generated puzzle: row i of colors, x and y describes button i's net, one column per
	''' face. figure3DColors colours the visible 3D faces, swapXY marks rotated buttons, count is
	''' the number of buttons and nValidFigure is the answer's row.
	''' </summary>
	Public Class Solution
		Public nFigureType As Integer
		Public figure3DColors(MAX_VISIBLE_3D_SHAPES - 1) As Integer
		Public colors(MAX_BUTTONS - 1, MAX_SHAPES - 1) As Integer
		Public x(MAX_BUTTONS - 1, MAX_SHAPES - 1) As Integer
		Public y(MAX_BUTTONS - 1, MAX_SHAPES - 1) As Integer
		Public swapXY(MAX_BUTTONS - 1) As Boolean
		Public count As Integer
		Public nValidFigure As Integer
	End Class

	''' <summary>
	''' One face of the solid while a net is built: aPos lists its neighbours by edge, nFreeSides
	''' its attachments left and dwValue its colour or -1. bFlipped and nOffset are the mirror and
	''' rotation that turn edge indexes into grid directions, and x and y give its grid cell.
	''' </summary>
	Private Class PuzzleSide
		Public aPos(MAX_SHAPE_SIDES - 1) As Integer
		Public nFreeSides As Integer
		Public dwValue As Integer
		Public bPlaced As Boolean
		Public bFlipped As Boolean
		Public nOffset As Integer
		Public x As Integer
		Public y As Integer
	End Class

End Class
End Namespace
