' Shows a picture-arithmetic puzzle as a custom control: operand tiles made of four quadrants
' joined by plus or minus images, an equals image and an answer slot, above a grid of candidate
' tiles. SetImages must run before SetButtons and before the first paint, because both read image
' sizes. SetButtons fills and prerenders the grid, Generate derives a Question whose answer is one
' grid tile, and SetQuestion shows it and records it in a string history. A click judges the tile,
' and 200 ms later ResultTimer raises AnswerResult. Every state change sets m_bNeedReconstruct,
' and OnPaint copies a bitmap that Reconstruct rebuilds.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging

Namespace BrainSchool

Public Class MathShapesPanel
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' Holds one puzzle: shapes(k, q) is the code of quadrant q in operand k, pluses(k) is the
    ''' operator written before operand k, and nValidButtonX/Y locate the grid cell that equals the
    ''' expression.
    ''' </summary>
    Public Class Question
        ''' <summary>
        ''' Both dimensions run 0 to 3, so a question holds at most MAX_QUESTION_SHAPES operands of
        ''' QUADRANT_COUNT codes each.
        ''' </summary>
        Public shapes(3, 3) As Integer
        ''' <summary>
        ''' Index 0 is never read, because no operator precedes the first operand.
        ''' </summary>
        Public pluses(3) As Boolean
        Public nShapeCount As Integer = 0
        Public nValidButtonX As Integer
        Public nValidButtonY As Integer
    End Class

    ''' <summary>
    ''' Raised once per judged click from ResultTimer_Tick, with whether the clicked cell was the
    ''' valid one and the CalcRoomScores value at that moment.
    ''' </summary>
    Friend Event AnswerResult(ByVal bCorrect As Boolean, ByVal roomScoresValue As Integer)

    ''' <summary>
    ''' Per-quadrant shape codes; 1 to QUADRANT_TYPE_MAX are drawable pieces and 0 leaves the
    ''' quadrant blank, which is why random picks use r.Next(1, QUADRANT_TYPE_MAX + 1).
    ''' </summary>
    Public Const QUADRANT_EMPTY As Integer = 0
    Public Const QUADRANT_SQUARE As Integer = 1
    Public Const QUADRANT_TRIANGLE As Integer = 2
    Public Const QUADRANT_OVAL As Integer = 3
    Public Const QUADRANT_TYPE_MAX As Integer = 3
    ''' <summary>
    ''' Quadrants are numbered 0 top-left, 1 top-right, 2 bottom-left and 3 bottom-right, as laid
    ''' out by the shifts in DrawOneShape.
    ''' </summary>
    Public Const QUADRANT_COUNT As Integer = 4

    Public Const MAX_QUESTION_SHAPES As Integer = 4

    ''' <summary>
    ''' Bit flags for the sides of one quadrant, combined with Or; all four together make 15.
    ''' </summary>
    Private Const REMEMBER_LEFT_SIDE As Integer = 1
    Private Const REMEMBER_RIGHT_SIDE As Integer = 2
    Private Const REMEMBER_TOP_SIDE As Integer = 4
    Private Const REMEMBER_BOTTOM_SIDE As Integer = 8

    ''' <summary>
    ''' Width in pixels of the bevel edges in DrawShapeBack, also subtracted in DrawShape when
    ''' sizing the quadrants.
    ''' </summary>
    Private Const OUTSIDE_VERT_EDGE As Integer = 2

    Dim m_imgResultOK As Image
    Dim m_imgResultError As Image
    Dim m_imgPlus As Image
    Dim m_imgMinus As Image
    Dim m_imgEqual As Image
    Dim m_imgQuestion As Image

    Dim attribute As New ImageAttributes
    ''' <summary>
    ''' Grid codes indexed (x, y, quadrant); this is Nothing until SetButtons sizes it.
    ''' </summary>
    Dim m_shapes(,,) As Integer
    ''' <summary>
    ''' Prerendered grid with tiles packed edge to edge at (x * size, y * size), copied from by
    ''' Reconstruct.
    ''' </summary>
    Dim m_imgSetOfShapes As Image
    ''' <summary>
    ''' Cell whose tile fills the answer slot; -1 shows the question image instead. Reconstruct
    ''' tests only X, so X and Y are always set together.
    ''' </summary>
    Dim m_nCursorAtX As Integer = -1
    Dim m_nCursorAtY As Integer = -1
    ''' <summary>
    ''' Cell drawn with the pressed look, -1 for none; MouseDown also ignores clicks on this cell.
    ''' </summary>
    Dim m_nShapeSelectedAtX As Integer = -1
    Dim m_nShapeSelectedAtY As Integer = -1
    Dim m_Question As Question = New Question
    Dim m_nButtonCountX As Integer = 0
    Dim m_nButtonCountY As Integer = 0
    ''' <summary>
    ''' Edge length in pixels shared by question tiles and grid tiles.
    ''' </summary>
    Dim m_nShapeSize As Integer
    ''' <summary>
    ''' Dirty flag read by OnPaint; a change that does not set it is not drawn until something else
    ''' does.
    ''' </summary>
    Dim m_bNeedReconstruct As Boolean = True
    ''' <summary>
    ''' Back buffer the size of the control, drawn through m_grMain; Reconstruct replaces both
    ''' together.
    ''' </summary>
    Dim m_imgScreen As Image
    ''' <summary>
    ''' The pending result overlay, which also tells ResultTimer_Tick which outcome to report.
    ''' </summary>
    Dim m_imgResult As Image
    Dim m_grMain As Graphics
    ''' <summary>
    ''' One Random shared by SetButtons and Generate.
    ''' </summary>
    Dim r As New System.Random
    Dim WithEvents ResultTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Brushes and pens are created once and reused by every DrawShape call; a pen is picked by its
    ''' colour, so one pen draws edges of several shape kinds.
    ''' </summary>
    Dim m_Brush_YellowSquareFill As Brush = New SolidBrush(Color.FromArgb(255, 206, 0))
    Dim m_Pen_YellowSquareBorder As Pen = New Pen(Color.FromArgb(255, 206, 0))
    Dim m_Brush_YellowTriangleFill As Brush = New SolidBrush(Color.FromArgb(255, 255, 107))
    Dim m_Pen_YellowTriangleBorder As Pen = New Pen(Color.FromArgb(255, 255, 107))
    Dim m_Brush_OrangeOvalFill As Brush = New SolidBrush(Color.FromArgb(231, 107, 0))
    Dim m_Pen_OrangeOvalBorder As Pen = New Pen(Color.FromArgb(231, 107, 0))
    Dim m_Brush_VioletSquareFill As Brush = New SolidBrush(Color.FromArgb(90, 24, 148))
    Dim m_Pen_VioletSquareBorder As Pen = New Pen(Color.FromArgb(90, 24, 148))
    Dim m_Brush_VioletTriangleFill As Brush = New SolidBrush(Color.FromArgb(115, 49, 148))
    Dim m_Pen_VioletTriangleBorder As Pen = New Pen(Color.FromArgb(115, 49, 148))
    Dim m_Brush_VioletOvalFill As Brush = New SolidBrush(Color.FromArgb(123, 57, 173))
    Dim m_Brush_ShapeBackShadow As Brush = New SolidBrush(Color.FromArgb(181, 132, 222))
    Dim m_Brush_Shadow As Brush = New SolidBrush(Color.FromArgb(57, 24, 107))
    ''' <summary>
    ''' Ends the pressed look 200 ms after a click if MouseUp has not already done so.
    ''' </summary>
    Dim WithEvents ClickTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Question strings from QuestionToString, one per distinct question shown.
    ''' </summary>
    Private colHistory As New ArrayList

    Public Sub New()
        ' Pure magenta pixels become transparent in any image drawn with this attribute object.
        attribute.SetColorKey(Color.Magenta, Color.Magenta)
    End Sub

    ''' <summary>
    ''' Stores the image references only. SetButtons reads m_imgPlus, and Reconstruct reads the
    ''' plus, equals and question images, so this must come first.
    ''' </summary>
    Public Sub SetImages(ByVal imgResultOK As Image, ByVal imgResultError As Image, ByVal imgPlus As Image, ByVal imgMinus As Image, ByVal imgEqual As Image, ByVal imgQuestion As Image)
        m_imgResultOK = imgResultOK
        m_imgResultError = imgResultError
        m_imgPlus = imgPlus
        m_imgMinus = imgMinus
        m_imgEqual = imgEqual
        m_imgQuestion = imgQuestion
    End Sub

    ''' <summary>
    ''' Returns a new array holding the current grid codes, so later changes by the caller do not
    ''' reach the panel; SetButtons accepts the same layout back.
    ''' </summary>
    Public Function GetButtons() As Integer(,,)
        Dim btns As Integer(,,)
        ReDim btns(m_nButtonCountX - 1, m_nButtonCountY - 1, QUADRANT_COUNT - 1)

        Dim nX As Integer, nY As Integer, nShape As Integer
        For nX = 0 To m_nButtonCountX - 1
            For nY = 0 To m_nButtonCountY - 1
                For nShape = 0 To QUADRANT_COUNT - 1
                    btns(nX, nY, nShape) = m_shapes(nX, nY, nShape)
                Next
            Next
        Next

        Return btns
    End Function

    ''' <summary>
    ''' Installs a grid given as buttons(x, y, quadrant): the counts come from the array bounds, the
    ''' codes are copied into m_shapes, and every tile is prerendered for Reconstruct. Cursor and
    ''' selection are reset because old cell indices may not exist in the new grid.
    ''' </summary>
    Public Sub SetButtons(ByVal buttons(,,) As Integer)
        m_nButtonCountX = buttons.GetUpperBound(0) + 1
        m_nButtonCountY = buttons.GetUpperBound(1) + 1
        ReDim m_shapes(m_nButtonCountX - 1, m_nButtonCountY - 1, QUADRANT_COUNT - 1)

        m_nCursorAtX = -1
        m_nCursorAtY = -1
        m_nShapeSelectedAtX = -1
        m_nShapeSelectedAtY = -1

        Dim nHeight As Integer = (Height - (m_nButtonCountY - 1) * 2 - 30) \ (m_nButtonCountY + 1)
        Dim nWidth As Integer = (Width - (m_nButtonCountX - 1) * 2 - 20) \ m_nButtonCountX
        Dim nMaxWidth As Integer = (Width - 4 * m_imgPlus.Width) / 5
        m_nShapeSize = Math.Min(nWidth, nHeight)
        m_nShapeSize = Math.Min(m_nShapeSize, nMaxWidth)
        ' The tile size used from here on is 64 pixels when Session.Team1.basic is true and 32
        ' otherwise.
        If Session.Team1.basic Then
            m_nShapeSize = 64
        Else
            m_nShapeSize = 32
        End If


        Dim x As Integer, y As Integer, nShape As Integer
        For x = 0 To m_nButtonCountX - 1
            For y = 0 To m_nButtonCountY - 1
                For nShape = 0 To QUADRANT_COUNT - 1
                    m_shapes(x, y, nShape) = buttons(x, y, nShape)
                Next
            Next
        Next

        ' The cache is rebuilt at the new size; Reconstruct copies tiles from the same (x * size,
        ' y * size) offsets used here, so both must agree.
        If Not m_imgSetOfShapes Is Nothing Then m_imgSetOfShapes.Dispose()
        m_imgSetOfShapes = New Bitmap(m_nButtonCountX * m_nShapeSize, m_nButtonCountY * m_nShapeSize)
        Dim gr As Graphics, anShape(QUADRANT_COUNT - 1) As Integer
        For x = 0 To m_nButtonCountX - 1
            For y = 0 To m_nButtonCountY - 1
                ReDim anShape(QUADRANT_COUNT - 1)
                For nShape = 0 To QUADRANT_COUNT - 1
                    anShape(nShape) = buttons(x, y, nShape)
                Next

                gr = Graphics.FromImage(m_imgSetOfShapes)
                DrawShape(gr, x * m_nShapeSize, y * m_nShapeSize, m_nShapeSize, anShape)
                gr.Dispose()
            Next
        Next

        ' The question row and grid are redrawn on the next paint with the new tiles.
        m_bNeedReconstruct = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Builds a random nHorzCount by nVertCount grid where no tile is all empty and no two tiles
    ''' share a pattern, then installs it through the array overload.
    ''' </summary>
    Public Sub SetButtons(ByVal nHorzCount As Integer, ByVal nVertCount As Integer)
        Dim btns(nHorzCount - 1, nVertCount - 1, QUADRANT_COUNT - 1) As Integer

        Dim spotlist As New ArrayList, spot(QUADRANT_COUNT - 1) As Integer, sSpot As String, nCombo As Integer
        Dim nX As Integer, nY As Integer, nShape As Integer
        For nX = 0 To nHorzCount - 1
            For nY = 0 To nVertCount - 1
                ReDim spot(QUADRANT_COUNT - 1)

22:
                ' Retry point: GoTo 22 rolls this tile again. Each quadrant is empty with
                ' probability 1/2, otherwise a shape from 1 to 3, giving 255 non-empty patterns,
                ' so a grid larger than 255 tiles could never be completed.
                sSpot = ""
                For nShape = 0 To QUADRANT_COUNT - 1
                    If r.Next Mod 2 = 0 Then
                        spot(nShape) = QUADRANT_EMPTY
                    Else
                        spot(nShape) = r.Next(1, QUADRANT_TYPE_MAX + 1)
                    End If
                    ' The four codes as digits form the pattern key; square, empty, oval, empty
                    ' gives "1030".
                    sSpot = sSpot & spot(nShape)
                Next

                If sSpot = "0000" Then GoTo 22

                nCombo = spotlist.IndexOf(sSpot)
                ' A pattern already used in this grid is rejected, so every tile differs from all
                ' the others.
                If nCombo >= 0 Then GoTo 22

                spotlist.Add(sSpot)

                For nShape = 0 To QUADRANT_COUNT - 1
                    btns(nX, nY, nShape) = spot(nShape)
                Next

            Next
        Next

        SetButtons(btns)

    End Sub

    Public Sub ClearHistory()
        colHistory.Clear()
    End Sub

    ''' <summary>
    ''' Adds the question's string only when it is not already present, so the history holds no
    ''' duplicates.
    ''' </summary>
    Public Sub AddHistory(ByVal quest As Question)
        If SearchInHistory(quest) Then Exit Sub
        colHistory.Add(QuestionToString(quest))
    End Sub

    ''' <summary>
    ''' Linear search comparing whole strings; two questions match only when every operand code and
    ''' operator is equal.
    ''' </summary>
    Public Function SearchInHistory(ByVal quest As Question) As Boolean
        Dim sQuestion As String = QuestionToString(quest)
        Dim sQ As String
        For Each sQ In colHistory
            If sQ = sQuestion Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Works backwards from the answer: freeSpot starts as a copy of a random grid tile, and each
    ''' step from the last operand down to operand 1 picks an operator and operand and undoes it, so
    ''' freeSpot ends as operand 0. Plus joins disjoint quadrants; minus removes the operand's
    ''' quadrants. With answer 1,0,2,0 and two operands, plus could give 0,0,2,0 + 1,0,0,0 and minus
    ''' could give 1,3,2,0 - 0,3,0,0.
    ''' </summary>
    Public Function Generate(ByVal nQuestionShapeCount As Integer) As Question
        Dim quest As New Question
        ' Values from 1 to MAX_QUESTION_SHAPES fit the shapes array; with 1 the step loop does not
        ' run and operand 0 is the answer tile itself.
        quest.nShapeCount = nQuestionShapeCount

        Dim X As Integer, Y As Integer

        ' r.Next(0, count) gives 0 to count - 1, so SetButtons must have set a non-empty grid. The
        ' chosen tile needs at least one shape, because an all-empty tile gives the plus loop
        ' below no operand it can accept.
        X = r.Next(0, m_nButtonCountX)
        Y = r.Next(0, m_nButtonCountY)

        quest.nValidButtonX = X
        quest.nValidButtonY = Y

        Dim freeSpot(QUADRANT_COUNT - 1) As Integer, nShape As Integer
        For nShape = 0 To QUADRANT_COUNT - 1
            freeSpot(nShape) = m_shapes(X, Y, nShape)
        Next

        Dim bPlus As Boolean, nRealFreeSpot As Integer, nQuadrant As Integer, nFreeSpot As Integer, nShapeCount As Integer, nSame As Integer, bNew As Boolean, nFreeCount As Integer
        For nShapeCount = nQuestionShapeCount - 1 To 1 Step -1
            nRealFreeSpot = 0
            For nQuadrant = 0 To QUADRANT_COUNT - 1
                If freeSpot(nQuadrant) <> QUADRANT_EMPTY Then
                    nRealFreeSpot += 1
                End If
            Next

            ' The operator is forced at the extremes. With one filled quadrant, plus has no
            ' non-empty proper subset to take. With all four filled, minus has no empty quadrant
            ' to fill. Either way its retry loop would have nothing acceptable.
            If nRealFreeSpot = 1 Then
                bPlus = False
            ElseIf nRealFreeSpot = 4 Then
                bPlus = True
            Else
                bPlus = (r.Next Mod 2 <> 0)
            End If
            quest.pluses(nShapeCount) = bPlus

            If bPlus Then
                'Plus operator. Need generate shapes
                Do
                    ' Each filled quadrant of freeSpot is kept with probability 1/2 and empty
                    ' quadrants stay empty, so the operand is a part of the current tile with the
                    ' same codes.
                    nSame = 0
                    For nFreeSpot = 0 To QUADRANT_COUNT - 1
                        If freeSpot(nFreeSpot) = QUADRANT_EMPTY Then
                            quest.shapes(nShapeCount, nFreeSpot) = QUADRANT_EMPTY
                        Else
                            If r.Next Mod 2 = 0 Then
                                quest.shapes(nShapeCount, nFreeSpot) = freeSpot(nFreeSpot)
                                nSame += 1
                            Else
                                quest.shapes(nShapeCount, nFreeSpot) = QUADRANT_EMPTY
                            End If
                        End If
                    Next

                    ' Rejects an empty operand, and also one equal to the whole tile, which would
                    ' leave nothing for the earlier operands to produce.
                    If nSame = 0 Or nSame = nRealFreeSpot Then Continue Do

                    ' Apart from the last operand, each new operand is compared with operand k+1,
                    ' which follows it in the expression, and identical neighbours are re-rolled.
                    If nShapeCount <> nQuestionShapeCount - 1 Then
                        bNew = True
                        For nFreeSpot = 0 To QUADRANT_COUNT - 1
                            If quest.shapes(nShapeCount, nFreeSpot) <> quest.shapes(nShapeCount + 1, nFreeSpot) Then
                                bNew = False
                                Exit For
                            End If
                        Next

                        If bNew Then Continue Do
                    End If

                    'All checks are OK
                    Exit Do
                Loop

                ' Undoing a plus clears the operand's quadrants from freeSpot; 1,0,2,0 with
                ' operand 1,0,0,0 leaves 0,0,2,0.
                For nFreeSpot = 0 To QUADRANT_COUNT - 1
                    If quest.shapes(nShapeCount, nFreeSpot) <> QUADRANT_EMPTY Then
                        freeSpot(nFreeSpot) = QUADRANT_EMPTY
                    End If
                Next
            Else
                'Not Plus. Need Free space
                Do
                    ' For minus the operand may only use quadrants empty in freeSpot, each filled
                    ' with probability 1/2 by a random shape, so taking it away from the left side
                    ' restores the current tile exactly.
                    nFreeCount = 0
                    For nFreeSpot = 0 To QUADRANT_COUNT - 1
                        If freeSpot(nFreeSpot) <> QUADRANT_EMPTY Then
                            quest.shapes(nShapeCount, nFreeSpot) = QUADRANT_EMPTY
                        Else
                            If r.Next Mod 2 = 0 Then
                                quest.shapes(nShapeCount, nFreeSpot) = r.Next(1, QUADRANT_TYPE_MAX + 1)
                                nFreeCount += 1
                            Else
                                quest.shapes(nShapeCount, nFreeSpot) = QUADRANT_EMPTY
                            End If
                        End If
                    Next

                    ' An operand with no shape would subtract nothing, so it is rolled again.
                    If nFreeCount = 0 Then Continue Do

                    If nShapeCount <> nQuestionShapeCount - 1 Then
                        bNew = True
                        For nFreeSpot = 0 To QUADRANT_COUNT - 1
                            If quest.shapes(nShapeCount, nFreeSpot) <> quest.shapes(nShapeCount + 1, nFreeSpot) Then
                                bNew = False
                                Exit For
                            End If
                        Next

                        If bNew Then Continue Do
                    End If

                    'All checks are OK
                    Exit Do
                Loop

                ' Undoing a minus adds the operand's shapes into freeSpot; 1,0,2,0 with operand
                ' 0,3,0,0 becomes 1,3,2,0, and 1,3,2,0 - 0,3,0,0 gives back the answer.
                For nFreeSpot = 0 To QUADRANT_COUNT - 1
                    If quest.shapes(nShapeCount, nFreeSpot) <> QUADRANT_EMPTY Then
                        freeSpot(nFreeSpot) = quest.shapes(nShapeCount, nFreeSpot)
                    End If
                Next
            End If
        Next

        ' What remains after all steps is operand 0, the first tile of the expression.
        For nFreeSpot = 0 To QUADRANT_COUNT - 1
            quest.shapes(0, nFreeSpot) = freeSpot(nFreeSpot)
        Next

        Return quest
    End Function

    ''' <summary>
    ''' Shows a new puzzle, records it in the history, and clears cursor and selection so the answer
    ''' slot shows the question image again.
    ''' </summary>
    Public Sub SetQuestion(ByVal quest As Question)
        m_Question = quest
        AddHistory(quest)
        m_nCursorAtX = -1
        m_nCursorAtY = -1
        m_nShapeSelectedAtX = -1
        m_nShapeSelectedAtY = -1
        m_bNeedReconstruct = True
        Invalidate()
    End Sub

    Public Function CalcRoomScores() As Integer
        ' Grows with grid size and operand count; a 4 by 3 grid with 3 operands gives 12 + 15 =
        ' 27.
        Dim roomScoresValue As Integer = m_nButtonCountX * m_nButtonCountY + 5 * m_Question.nShapeCount
        Return roomScoresValue
    End Function

    ''' <summary>
    ''' Left empty so no background is erased before OnPaint, which covers the control with the
    ''' m_imgScreen bitmap.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Rebuilding waits until paint time, so several changes between paints cost one
        ' Reconstruct.
        If m_bNeedReconstruct Or m_imgScreen Is Nothing Then Reconstruct()
        e.Graphics.DrawImage(m_imgScreen, 0, 0)
    End Sub

    Private Sub MathShapesPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The back buffer is sized from Width and Height, so any resize makes it stale.
        m_bNeedReconstruct = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Maps a click to a grid cell using the same geometry Reconstruct uses to place the grid, so a
    ''' layout change in one must be mirrored in the other.
    ''' </summary>
    Private Sub MathShapesPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Dim nShapeOffsetAtX As Integer, nShapeOffsetAtY As Integer
        Dim nShapeSetWidth As Integer = m_nButtonCountX * m_nShapeSize + (m_nButtonCountX - 1) * 2
        Dim nShapeSetHeight As Integer = m_nButtonCountY * m_nShapeSize + (m_nButtonCountY - 1) * 2
        Dim nSmallShapeSize As Integer = m_nShapeSize
        ' The leftover height is split into three equal gaps: above the question row, between it
        ' and the grid, and below the grid.
        Dim nCoefHeight As Integer = (Height - nSmallShapeSize - nShapeSetHeight) / 3
        Dim nMargeWidth As Integer = (Width - nShapeSetWidth) / 2
        Dim nTopButtonsY As Integer = nCoefHeight * 2 + nSmallShapeSize

        ' Clicks left of or above the grid exit here; without this, integer division would
        ' truncate small negative offsets to cell 0.
        If e.X < nMargeWidth Or e.Y < nTopButtonsY Then Exit Sub
        ' Cells are m_nShapeSize wide with 2-pixel gaps. With size 32 and margin 100, x = 135
        ' gives column 1 since 135 < 100 + 34 + 32; x = 133 gives column 0, but 133 >= 132 lands
        ' in the gap and is ignored.
        nShapeOffsetAtX = (e.X - nMargeWidth) \ (m_nShapeSize + 2)
        nShapeOffsetAtY = (e.Y - nTopButtonsY) \ (m_nShapeSize + 2)
        If nShapeOffsetAtX >= m_nButtonCountX Or nShapeOffsetAtY >= m_nButtonCountY Then Exit Sub
        If e.X >= nMargeWidth + nShapeOffsetAtX * (m_nShapeSize + 2) + m_nShapeSize Then Exit Sub
        If e.Y >= nTopButtonsY + nShapeOffsetAtY * (m_nShapeSize + 2) + m_nShapeSize Then Exit Sub

        ' Clicking the still-highlighted cell does nothing; once MouseUp or ClickTimer has cleared
        ' the highlight, the same cell can be clicked and judged again.
        If nShapeOffsetAtX = m_nShapeSelectedAtX And nShapeOffsetAtY = m_nShapeSelectedAtY Then Exit Sub

        ClearSelection()

        ClickTimer.Interval = 200
        ClickTimer.Enabled = True

        ' The answer is judged by position only: the clicked cell must be the one Generate picked,
        ' even if another cell holds the same codes.
        If nShapeOffsetAtX = m_Question.nValidButtonX And nShapeOffsetAtY = m_Question.nValidButtonY Then
            ' Sound plays only when Session.Game.Sound is the string "1".
            If Session.Game.Sound = "1" Then m_sound.playSound(m_sndSuccess)
            m_imgResult = m_imgResultOK
        Else
            If Session.Game.Sound = "1" Then m_sound.playSound(m_sndFail)
            m_imgResult = m_imgResultError
        End If
        ' The outcome is only stored here; ResultTimer raises AnswerResult 200 ms later, after the
        ' Refresh below has painted the pressed tile and the result image.
        ResultTimer.Interval = 200
        ResultTimer.Enabled = True

        m_nShapeSelectedAtX = nShapeOffsetAtX
        m_nShapeSelectedAtY = nShapeOffsetAtY
        ' The cursor keeps the clicked tile in the answer slot after the highlight ends, until
        ' SetQuestion or SetButtons reset it.
        m_nCursorAtX = nShapeOffsetAtX
        m_nCursorAtY = nShapeOffsetAtY
        m_bNeedReconstruct = True
        Invalidate()
        ' Refresh repaints at once, so the new frame is on screen before this handler returns.
        Me.Refresh()
    End Sub

    Private Sub MathShapesPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ' Releasing the button ends the pressed look at once; ClearSelection also stops
        ' ClickTimer.
        ClearSelection()
    End Sub

    Private Sub ClickTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClickTimer.Tick
        ClearSelection()
    End Sub

    Private Sub ResultTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultTimer.Tick
        On Error Resume Next
        ' Disabled first so the timer fires once per click.
        ResultTimer.Enabled = False

        ' The outcome is found by comparing references with the stored image, so the OK and error
        ' images must be distinct objects for only one result to be raised.
        If m_imgResult Is m_imgResultOK Then RaiseEvent AnswerResult(True, CalcRoomScores())
        If m_imgResult Is m_imgResultError Then RaiseEvent AnswerResult(False, CalcRoomScores())
        ' Clearing the overlay removes it from the next frame.
        m_imgResult = Nothing

        m_bNeedReconstruct = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Repaints the whole frame into a new bitmap: the question row with operators, equals sign and
    ''' answer slot, the candidate grid below, and the result image on top while one is pending. The
    ''' previous bitmap and its Graphics are disposed first; m_grMain stays open until the next
    ''' rebuild.
    ''' </summary>
    Private Sub Reconstruct()
        ' Cleared first, so OnPaint does not rebuild again until another change sets the flag.
        m_bNeedReconstruct = False
        If Not m_grMain Is Nothing Then m_grMain.Dispose()
        If Not m_imgScreen Is Nothing Then m_imgScreen.Dispose()

        m_imgScreen = New Bitmap(Width, Height)
        m_grMain = Graphics.FromImage(m_imgScreen)
        m_grMain.Clear(Color.LightGreen)

        Dim nShapeWidth As Integer = m_nButtonCountX * m_nShapeSize + (m_nButtonCountX - 1) * 2

        Dim nShapeHeight As Integer = m_nButtonCountY * m_nShapeSize + (m_nButtonCountY - 1) * 2
        Dim nSmallShapeSize As Integer = m_nShapeSize

        ' The row holds nShapeCount operator images (the signs between operands plus the equals
        ' sign) and nShapeCount + 1 tiles including the answer slot, all measured with
        ' m_imgPlus.Width; 3 operands, 32-pixel tiles and 24-pixel operators give 3 * 24 + 4 * 32
        ' = 200.
        Dim nQuestionQuadsWidth As Integer = m_Question.nShapeCount * m_imgPlus.Width + (m_Question.nShapeCount + 1) * m_nShapeSize

        ' Height 300 with three 32-pixel rows (96 + 2 * 2 = 100) gives (300 - 32 - 100) / 3 = 56,
        ' so the question row sits at y = 56 and the grid spans 144 to 244.
        Dim nCoefHeight As Integer = (Height - nSmallShapeSize - nShapeHeight) / 3
        Dim nMargeWidth As Integer = (Width - nQuestionQuadsWidth) / 2
        Dim nShape As Integer, nQuadrants() As Integer, img As Image
        ' nMargeWidth is the running x position, advanced past each operator image and tile as it
        ' is drawn.
        For nShape = 0 To m_Question.nShapeCount - 1
            If nShape > 0 Then
                If m_Question.pluses(nShape) Then
                    img = m_imgPlus
                Else
                    img = m_imgMinus
                End If

                ' Operator images are centred vertically against the tile height.
                m_grMain.DrawImage(img, nMargeWidth, nCoefHeight + (m_nShapeSize - img.Height) \ 2)
                nMargeWidth += img.Width
            End If

            ReDim nQuadrants(QUADRANT_COUNT - 1)
            Dim nQuadrant As Integer
            For nQuadrant = 0 To QUADRANT_COUNT - 1
                nQuadrants(nQuadrant) = m_Question.shapes(nShape, nQuadrant)
            Next

            DrawShape(m_grMain, nMargeWidth, nCoefHeight, m_nShapeSize, nQuadrants)
            nMargeWidth += m_nShapeSize
        Next

        'draw equal sign
        m_grMain.DrawImage(m_imgEqual, nMargeWidth, nCoefHeight + (m_nShapeSize - m_imgEqual.Height) \ 2)
        nMargeWidth += m_imgEqual.Width

        'draw user answer
        If m_nCursorAtX >= 0 Then
            ' The answer slot repeats the tile last clicked, so the equation appears completed
            ' with the player's choice.
            Dim user_answer(QUADRANT_COUNT - 1) As Integer, nShapeType As Integer
            For nShapeType = 0 To QUADRANT_COUNT - 1
                user_answer(nShapeType) = m_shapes(m_nCursorAtX, m_nCursorAtY, nShapeType)
            Next

            DrawShape(m_grMain, nMargeWidth, nCoefHeight, m_nShapeSize, user_answer)
        Else
            ' With no cursor, the question image is scaled from its full size to one tile.
            m_grMain.DrawImage(m_imgQuestion, New Rectangle(nMargeWidth, nCoefHeight, m_nShapeSize, m_nShapeSize), New Rectangle(0, 0, m_imgQuestion.Width, m_imgQuestion.Height), GraphicsUnit.Pixel)
        End If

        Dim x As Integer, y As Integer, bStrong As Boolean, nShapeSetX As Integer, nShapeSetY As Integer
        For x = 0 To m_nButtonCountX - 1
            For y = 0 To m_nButtonCountY - 1
                ' Only the selected cell is redrawn with the pressed look; every other cell is
                ' copied from the prerendered m_imgSetOfShapes.
                bStrong = (x = m_nShapeSelectedAtX And y = m_nShapeSelectedAtY)

                ReDim nQuadrants(QUADRANT_COUNT - 1)
                For nShape = 0 To QUADRANT_COUNT - 1
                    nQuadrants(nShape) = m_shapes(x, y, nShape)
                Next

                ' The grid is centred horizontally and starts two gaps plus one tile height down,
                ' with 2 pixels between cells, matching MouseDown's hit test.
                nShapeSetX = (Width - nShapeWidth) / 2 + (m_nShapeSize + 2) * x
                nShapeSetY = nCoefHeight * 2 + nSmallShapeSize + (m_nShapeSize + 2) * y

                If bStrong Then
                    DrawShape(m_grMain, nShapeSetX, nShapeSetY, m_nShapeSize, nQuadrants, bStrong)
                Else
                    m_grMain.DrawImage(m_imgSetOfShapes, _
                        New Rectangle(nShapeSetX, nShapeSetY, m_nShapeSize, m_nShapeSize), _
                        New Rectangle(x * m_nShapeSize, y * m_nShapeSize, m_nShapeSize, m_nShapeSize), _
                        GraphicsUnit.Pixel)
                End If
            Next
        Next

        ' The overlay is centred at 256 pixels square when Session.Team1.basic is set and at 128
        ' when Session.Team1.advanced is set, both taken from the image's top-left 128 by 128
        ' pixels; with neither flag set it is not drawn.
        If Not m_imgResult Is Nothing Then
            If Session.Team1.basic Then
                m_grMain.DrawImage(m_imgResult, _
                    New Rectangle((Width - 256) / 2, (Height - 256) / 2, 256, 256), _
                    0, 0, 128, 128, _
                    GraphicsUnit.Pixel, m_imgAttributes)
            ElseIf Session.Team1.advanced Then
                m_grMain.DrawImage(m_imgResult, _
                    New Rectangle((Width - 128) / 2, (Height - 128) / 2, 128, 128), _
                    0, 0, 128, 128, _
                    GraphicsUnit.Pixel, m_imgAttributes)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws one tile: the bevelled background, then the four quadrants, inset 3 pixels from the
    ''' tile corner.
    ''' </summary>
    Private Sub DrawShape(ByVal gr As Graphics, ByVal nTopx As Integer, ByVal nTopy As Integer, ByVal nSize As Integer, ByVal nQuadrants() As Integer, Optional ByVal bStrong As Boolean = False)
        ' 32-pixel tiles give quadrants of (32 - 6) / 2 = 13 pixels, and 64-pixel tiles give 29.
        Dim nRealSize As Integer = (nSize - 4 - OUTSIDE_VERT_EDGE) / 2
        Dim nBeg As Integer = 0
        ' A pressed tile shifts its shapes one pixel right and down.
        If bStrong Then nBeg = 1

        DrawShapeBack(gr, nTopx, nTopy, nSize, bStrong)

        DrawOneShape(gr, nTopx + 3 + nBeg, nTopy + 3 + nBeg, nRealSize, nQuadrants)
    End Sub

    ''' <summary>
    ''' Fills the tile and frames it with a bevel: highlight on the top and left edges, shadow on
    ''' the bottom and right, each OUTSIDE_VERT_EDGE pixels wide.
    ''' </summary>
    Private Sub DrawShapeBack(ByVal gr As Graphics, ByVal nTopx As Integer, ByVal nTopy As Integer, ByVal nSize As Integer, ByVal bStrong As Boolean)
        Dim nVertEdge As Integer = OUTSIDE_VERT_EDGE

        Dim bHighLightBrush As Brush = m_Brush_ShapeBackShadow
        Dim nMainFillBrush As Brush = m_Brush_VioletOvalFill
        ' Pressed look: 1-pixel edges, the dark shadow also on top and left, and the lighter fill,
        ' so the tile appears sunken.
        If bStrong Then
            nVertEdge = 1
            bHighLightBrush = m_Brush_Shadow
            nMainFillBrush = m_Brush_ShapeBackShadow
        End If

        gr.FillRectangle(nMainFillBrush, nTopx, nTopy, nSize, nSize)
        gr.FillRectangle(bHighLightBrush, nTopx, nTopy, nSize, nVertEdge)
        gr.FillRectangle(bHighLightBrush, nTopx, nTopy, nVertEdge, nSize)
        ' Shadow strips are drawn after the highlight, so they cover it at the top-right and
        ' bottom-left corners where the strips overlap.
        gr.FillRectangle(m_Brush_Shadow, nTopx, nTopy + nSize - nVertEdge, nSize, nVertEdge)
        gr.FillRectangle(m_Brush_Shadow, nTopx + nSize - nVertEdge, nTopy, nVertEdge, nSize)

        ' One pixel at the top-right and bottom-left corners is then set back to the highlight
        ' colour.
        gr.FillRectangle(bHighLightBrush, nTopx + nSize - nVertEdge, nTopy, 1, 1)
        gr.FillRectangle(bHighLightBrush, nTopx, nTopy + nSize - nVertEdge, 1, 1)
    End Sub

    ''' <summary>
    ''' Draws the four quadrants, each nRealSize square. Squares fill their quadrant; triangles and
    ''' ovals are quarter pieces with their right-angle corner at the tile centre, so four of a kind
    ''' form a diamond or a circle. Each quadrant outlines only the sides not shared with a
    ''' neighbouring piece.
    ''' </summary>
    Private Sub DrawOneShape(ByVal gr As Graphics, ByVal nTopx As Integer, ByVal nTopy As Integer, ByVal nRealSize As Integer, ByVal nQuadrants() As Integer)
        Dim nQuadrant As Integer
        For nQuadrant = 0 To 3
            Dim nType As Integer = nQuadrants(nQuadrant)

            Dim nShiftX As Integer = nTopx
            If nQuadrant = 1 Or nQuadrant = 3 Then nShiftX += nRealSize
            Dim nShiftY As Integer = nTopy
            If nQuadrant >= 2 Then nShiftY += nRealSize

            ' Collects, as REMEMBER_ flags, the sides of this quadrant that a neighbour touches,
            ' such as the right neighbour's left side or the lower neighbour's top side.
            Dim nNeedToRememberSide As Integer = 0

            Select Case nQuadrant
                Case Is = 0
                    ' Example: with squares in quadrants 0 and 1, the square reports 15, which
                    ' includes REMEMBER_LEFT_SIDE, so quadrant 0 skips its right edge and the pair
                    ' reads as one rectangle.
                    If GetShapeCornerSide(1, nQuadrants(1)) And REMEMBER_LEFT_SIDE Then
                        nNeedToRememberSide = nNeedToRememberSide Or REMEMBER_RIGHT_SIDE
                    End If
                    If GetShapeCornerSide(2, nQuadrants(2)) And REMEMBER_TOP_SIDE Then
                        nNeedToRememberSide = nNeedToRememberSide Or REMEMBER_BOTTOM_SIDE
                    End If
                Case Is = 1
                    If GetShapeCornerSide(0, nQuadrants(0)) And REMEMBER_RIGHT_SIDE Then
                        nNeedToRememberSide = nNeedToRememberSide Or REMEMBER_LEFT_SIDE
                    End If
                    If GetShapeCornerSide(3, nQuadrants(3)) And REMEMBER_TOP_SIDE Then
                        nNeedToRememberSide = nNeedToRememberSide Or REMEMBER_BOTTOM_SIDE
                    End If
                Case Is = 2
                    If GetShapeCornerSide(3, nQuadrants(3)) And REMEMBER_LEFT_SIDE Then
                        nNeedToRememberSide = nNeedToRememberSide Or REMEMBER_RIGHT_SIDE
                    End If
                    If GetShapeCornerSide(0, nQuadrants(0)) And REMEMBER_BOTTOM_SIDE Then
                        nNeedToRememberSide = nNeedToRememberSide Or REMEMBER_TOP_SIDE
                    End If
                Case Is = 3
                    If GetShapeCornerSide(2, nQuadrants(2)) And REMEMBER_RIGHT_SIDE Then
                        nNeedToRememberSide = nNeedToRememberSide Or REMEMBER_LEFT_SIDE
                    End If
                    If GetShapeCornerSide(1, nQuadrants(1)) And REMEMBER_BOTTOM_SIDE Then
                        nNeedToRememberSide = nNeedToRememberSide Or REMEMBER_TOP_SIDE
                    End If
            End Select

            ' Inverting turns sides covered by a neighbour into sides to outline. For quadrant 0
            ' with a square to its right the value is 2, and Not 2 keeps 1, 4 and 8, so left, top
            ' and bottom are outlined but not the right. Outer sides are never set above, so they
            ' are always outlined.
            nNeedToRememberSide = Not nNeedToRememberSide

            Select Case nType
                Case QUADRANT_EMPTY
                    'draw nothing
                Case QUADRANT_SQUARE
                    ' Squares are bevelled like the tile: right and bottom edges get a two-line
                    ' shadow whose outer line lies one pixel outside the quadrant, and left and
                    ' top edges get one light line.
                    gr.FillRectangle(m_Brush_YellowSquareFill, nShiftX, nShiftY, nRealSize, nRealSize)

                    If nNeedToRememberSide And REMEMBER_RIGHT_SIDE Then
                        gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX + nRealSize - 1, nShiftY, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                        gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + nRealSize, nShiftY + 1, nShiftX + nRealSize, nShiftY + nRealSize)
                    End If

                    If nNeedToRememberSide And REMEMBER_BOTTOM_SIDE Then
                        gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX, nShiftY + nRealSize - 1, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                        gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + 1, nShiftY + nRealSize, nShiftX + nRealSize, nShiftY + nRealSize)
                    End If

                    If nNeedToRememberSide And REMEMBER_LEFT_SIDE Then
                        gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX, nShiftY + nRealSize - 1)
                    End If

                    If nNeedToRememberSide And REMEMBER_TOP_SIDE Then
                        gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX + nRealSize - 1, nShiftY)
                    End If
                ' Each triangle fills the half of its quadrant nearest the tile centre; its
                ' diagonal gets a light line plus one or two lines just outside it, and only its
                ' two straight sides at the centre can receive outlines.
                Case QUADRANT_TRIANGLE
                    Dim pts(2) As Point
                    Select Case nQuadrant
                        Case Is = 0
                            pts(0) = New Point(nShiftX + nRealSize - 1, nShiftY)
                            pts(1) = New Point(nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                            pts(2) = New Point(nShiftX, nShiftY + nRealSize - 1)

                            gr.FillPolygon(m_Brush_YellowSquareFill, pts)
                            gr.DrawPolygon(m_Pen_YellowSquareBorder, pts)

                            If nNeedToRememberSide And REMEMBER_RIGHT_SIDE Then
                                gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX + nRealSize - 1, nShiftY, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                                gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + nRealSize, nShiftY + 1, nShiftX + nRealSize, nShiftY + nRealSize)
                            End If

                            If nNeedToRememberSide And REMEMBER_BOTTOM_SIDE Then
                                gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX, nShiftY + nRealSize - 1, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                                gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + 1, nShiftY + nRealSize, nShiftX + nRealSize, nShiftY + nRealSize)
                            End If

                            gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY + nRealSize - 1, nShiftX + nRealSize - 1, nShiftY)
                            gr.DrawLine(m_Pen_VioletTriangleBorder, nShiftX, nShiftY + nRealSize - 2, nShiftX + nRealSize - 2, nShiftY)
                        Case Is = 1
                            pts(0) = New Point(nShiftX, nShiftY)
                            pts(1) = New Point(nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                            pts(2) = New Point(nShiftX, nShiftY + nRealSize - 1)

                            gr.FillPolygon(m_Brush_YellowSquareFill, pts)
                            gr.DrawPolygon(m_Pen_YellowSquareBorder, pts)

                            If nNeedToRememberSide And REMEMBER_BOTTOM_SIDE Then
                                gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX, nShiftY + nRealSize - 1, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                                gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + 1, nShiftY + nRealSize, nShiftX + nRealSize, nShiftY + nRealSize)
                            End If

                            gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX, nShiftY, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                            gr.DrawLine(m_Pen_VioletTriangleBorder, nShiftX, nShiftY - 1, nShiftX + nRealSize, nShiftY + nRealSize - 1)

                            If nNeedToRememberSide And REMEMBER_LEFT_SIDE Then
                                gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX, nShiftY + nRealSize - 1)
                            End If
                        Case Is = 2
                            pts(0) = New Point(nShiftX, nShiftY)
                            pts(1) = New Point(nShiftX + nRealSize - 1, nShiftY)
                            pts(2) = New Point(nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)

                            gr.FillPolygon(m_Brush_YellowSquareFill, pts)
                            gr.DrawPolygon(m_Pen_YellowSquareBorder, pts)

                            If nNeedToRememberSide And REMEMBER_RIGHT_SIDE Then
                                gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX + nRealSize - 1, nShiftY, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                                gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + nRealSize, nShiftY + 1, nShiftX + nRealSize, nShiftY + nRealSize)
                            End If

                            If nNeedToRememberSide And REMEMBER_TOP_SIDE Then
                                gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX + nRealSize - 1, nShiftY)
                            End If

                            gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                            gr.DrawLine(m_Pen_VioletTriangleBorder, nShiftX - 1, nShiftY, nShiftX + nRealSize - 1, nShiftY + nRealSize)
                        Case Is = 3
                            pts(0) = New Point(nShiftX, nShiftY)
                            pts(1) = New Point(nShiftX + nRealSize - 1, nShiftY)
                            pts(2) = New Point(nShiftX, nShiftY + nRealSize - 1)

                            gr.FillPolygon(m_Brush_YellowSquareFill, pts)
                            gr.DrawPolygon(m_Pen_YellowSquareBorder, pts)

                            gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX + nRealSize - 1, nShiftY, nShiftX, nShiftY + nRealSize - 1)
                            gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + nRealSize - 1, nShiftY + 1, nShiftX + 1, nShiftY + nRealSize - 1)
                            gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + nRealSize, nShiftY + 1, nShiftX + 1, nShiftY + nRealSize)

                            If nNeedToRememberSide And REMEMBER_LEFT_SIDE Then
                                gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX, nShiftY + nRealSize - 1)
                            End If

                            If nNeedToRememberSide And REMEMBER_TOP_SIDE Then
                                gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX + nRealSize - 1, nShiftY)
                            End If
                    End Select
                ' Ovals are quarter discs centred on the quadrant's corner at the tile centre,
                ' with radius nRealSize - 1, filled one row per line from arH and then outlined
                ' pixel by pixel.
                Case QUADRANT_OVAL
                    'reconstruct oval border
                    Dim arH(nRealSize - 1) As Integer, nX As Integer, nY As Integer
                    ' arH(i) is the disc's width at distance i from the centre; FindOval fills
                    ' indices 0 to nRealSize - 2, and the last entry keeps its initial 0.
                    FindOval(0, 0, nRealSize - 1, arH)

                    Select Case nQuadrant
                        Case Is = 0
                            ' In quadrant 0, row nY counts upward from the bottom edge and runs
                            ' from the arc to the right edge, the side at the tile centre.
                            For nY = 0 To nRealSize - 1
                                gr.DrawLine(m_Pen_YellowSquareBorder, nShiftX + nRealSize - 1 - arH(nY), nShiftY + nRealSize - 1 - nY, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1 - nY)
                            Next

                            ' The arc is plotted both as (arH(n), n) and mirrored as (n, arH(n)),
                            ' so its steep and its flat parts are both drawn without gaps.
                            For nX = 0 To nRealSize - 1
                                gr.FillRectangle(m_Brush_YellowTriangleFill, nShiftX + nRealSize - 1 - arH(nX), nShiftY + nRealSize - 1 - nX, 1, 1)
                                gr.FillRectangle(m_Brush_YellowTriangleFill, nShiftX + nRealSize - 1 - nX, nShiftY + nRealSize - 1 - arH(nX), 1, 1)
                            Next

                            If nNeedToRememberSide And REMEMBER_RIGHT_SIDE Then
                                gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX + nRealSize - 1, nShiftY, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                                gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + nRealSize, nShiftY + 1, nShiftX + nRealSize, nShiftY + nRealSize)
                            End If

                            If nNeedToRememberSide And REMEMBER_BOTTOM_SIDE Then
                                gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX, nShiftY + nRealSize - 1, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                                gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + 1, nShiftY + nRealSize, nShiftX + nRealSize, nShiftY + nRealSize)
                            End If
                        Case Is = 1
                            For nY = 0 To nRealSize - 1
                                gr.DrawLine(m_Pen_YellowSquareBorder, nShiftX + arH(nY), nShiftY + nRealSize - 1 - nY, nShiftX, nShiftY + nRealSize - 1 - nY)
                            Next

                            For nX = 0 To nRealSize - 1
                                ' Quadrant 1 lays shadow pixels one step outward from the arc
                                ' first and the arc pixels on top; both switch colour where the
                                ' compared index passes nRealSize \ 2, shading the two halves of
                                ' the curve differently.
                                If arH(nX) > nRealSize \ 2 Then
                                    gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + arH(nX) + 1, nShiftY + nRealSize - 1 - nX, 1, 1)
                                    gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + arH(nX), nShiftY + nRealSize - 1 - nX - 1, 1, 1)
                                Else
                                    gr.FillRectangle(m_Brush_VioletTriangleFill, nShiftX + arH(nX) + 1, nShiftY + nRealSize - 1 - nX, 1, 1)
                                    gr.FillRectangle(m_Brush_VioletTriangleFill, nShiftX + arH(nX), nShiftY + nRealSize - 1 - nX - 1, 1, 1)
                                End If

                                If nX > nRealSize \ 2 Then
                                    gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + nX + 1, nShiftY + nRealSize - 1 - arH(nX), 1, 1)
                                    gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + nX, nShiftY + nRealSize - 1 - arH(nX) - 1, 1, 1)
                                Else
                                    gr.FillRectangle(m_Brush_VioletTriangleFill, nShiftX + nX + 1, nShiftY + nRealSize - 1 - arH(nX), 1, 1)
                                    gr.FillRectangle(m_Brush_VioletTriangleFill, nShiftX + nX, nShiftY + nRealSize - 1 - arH(nX) - 1, 1, 1)
                                End If
                            Next

                            For nX = 0 To nRealSize - 1
                                If arH(nX) > nRealSize \ 2 Then
                                    gr.FillRectangle(m_Brush_OrangeOvalFill, nShiftX + arH(nX), nShiftY + nRealSize - 1 - nX, 1, 1)
                                Else
                                    gr.FillRectangle(m_Brush_YellowTriangleFill, nShiftX + arH(nX), nShiftY + nRealSize - 1 - nX, 1, 1)
                                End If

                                If nX > nRealSize \ 2 Then
                                    gr.FillRectangle(m_Brush_OrangeOvalFill, nShiftX + nX, nShiftY + nRealSize - 1 - arH(nX), 1, 1)
                                Else
                                    gr.FillRectangle(m_Brush_YellowTriangleFill, nShiftX + nX, nShiftY + nRealSize - 1 - arH(nX), 1, 1)
                                End If
                            Next

                            If nNeedToRememberSide And REMEMBER_BOTTOM_SIDE Then
                                gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX, nShiftY + nRealSize - 1, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                                gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + 1, nShiftY + nRealSize, nShiftX + nRealSize, nShiftY + nRealSize)
                            End If

                            If nNeedToRememberSide And REMEMBER_LEFT_SIDE Then
                                gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX, nShiftY + nRealSize - 1)
                            End If
                        Case Is = 2
                            For nY = 0 To nRealSize - 1
                                gr.DrawLine(m_Pen_YellowSquareBorder, nShiftX + nRealSize - 1 - arH(nY), nShiftY + nY, nShiftX + nRealSize - 1, nShiftY + nY)
                            Next
                            For nX = 0 To nRealSize - 1
                                ' Quadrant 2 uses the same two layers, with the colour switch at
                                ' nRealSize \ 2 + 1 and a less-or-equal comparison.
                                If arH(nX) <= nRealSize \ 2 + 1 Then
                                    gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + nRealSize - 1 - arH(nX) - 1, nShiftY + nX, 1, 1)
                                    gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + nRealSize - 1 - arH(nX), nShiftY + nX + 1, 1, 1)
                                Else
                                    gr.FillRectangle(m_Brush_VioletTriangleFill, nShiftX + nRealSize - 1 - arH(nX) - 1, nShiftY + nX, 1, 1)
                                    gr.FillRectangle(m_Brush_VioletTriangleFill, nShiftX + nRealSize - 1 - arH(nX), nShiftY + nX + 1, 1, 1)
                                End If

                                If nX <= nRealSize \ 2 + 1 Then
                                    gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + nRealSize - 1 - nX - 1, nShiftY + arH(nX), 1, 1)
                                    gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + nRealSize - 1 - nX, nShiftY + arH(nX) + 1, 1, 1)
                                Else
                                    gr.FillRectangle(m_Brush_VioletTriangleFill, nShiftX + nRealSize - 1 - nX - 1, nShiftY + arH(nX), 1, 1)
                                    gr.FillRectangle(m_Brush_VioletTriangleFill, nShiftX + nRealSize - 1 - nX, nShiftY + arH(nX) + 1, 1, 1)
                                End If
                            Next
                            For nX = 0 To nRealSize - 1
                                If arH(nX) <= nRealSize \ 2 + 1 Then
                                    gr.FillRectangle(m_Brush_OrangeOvalFill, nShiftX + nRealSize - 1 - arH(nX), nShiftY + nX, 1, 1)
                                Else
                                    gr.FillRectangle(m_Brush_YellowTriangleFill, nShiftX + nRealSize - 1 - arH(nX), nShiftY + nX, 1, 1)
                                End If

                                If nX <= nRealSize \ 2 + 1 Then
                                    gr.FillRectangle(m_Brush_OrangeOvalFill, nShiftX + nRealSize - 1 - nX, nShiftY + arH(nX), 1, 1)
                                Else
                                    gr.FillRectangle(m_Brush_YellowTriangleFill, nShiftX + nRealSize - 1 - nX, nShiftY + arH(nX), 1, 1)
                                End If
                            Next

                            If nNeedToRememberSide And REMEMBER_RIGHT_SIDE Then
                                gr.DrawLine(m_Pen_OrangeOvalBorder, nShiftX + nRealSize - 1, nShiftY, nShiftX + nRealSize - 1, nShiftY + nRealSize - 1)
                                gr.DrawLine(m_Pen_VioletSquareBorder, nShiftX + nRealSize, nShiftY + 1, nShiftX + nRealSize, nShiftY + nRealSize)
                            End If

                            If nNeedToRememberSide And REMEMBER_TOP_SIDE Then
                                gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX + nRealSize - 1, nShiftY)
                            End If
                        Case Is = 3
                            For nY = 0 To nRealSize - 1
                                gr.DrawLine(m_Pen_YellowSquareBorder, nShiftX + arH(nY), nShiftY + nY, nShiftX, nShiftY + nY)
                            Next
                            ' Quadrant 3 uses one shadow colour and one arc colour along the whole
                            ' curve, with the shadow offset one pixel in both directions.
                            For nX = 0 To nRealSize - 1
                                gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + arH(nX) + 1, nShiftY + nX, 1, 1)
                                gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + nX + 1, nShiftY + arH(nX), 1, 1)
                                gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + arH(nX), nShiftY + nX + 1, 1, 1)
                                gr.FillRectangle(m_Brush_VioletSquareFill, nShiftX + nX, nShiftY + arH(nX) + 1, 1, 1)
                            Next
                            For nX = 0 To nRealSize - 1
                                gr.FillRectangle(m_Brush_OrangeOvalFill, nShiftX + arH(nX), nShiftY + nX, 1, 1)
                                gr.FillRectangle(m_Brush_OrangeOvalFill, nShiftX + nX, nShiftY + arH(nX), 1, 1)
                            Next

                            If nNeedToRememberSide And REMEMBER_LEFT_SIDE Then
                                gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX, nShiftY + nRealSize - 1)
                            End If

                            If nNeedToRememberSide And REMEMBER_TOP_SIDE Then
                                gr.DrawLine(m_Pen_YellowTriangleBorder, nShiftX, nShiftY, nShiftX + nRealSize - 1, nShiftY)
                            End If
                    End Select
            End Select

        Next
    End Sub

    ''' <summary>
    ''' Returns the sides of quadrant nCorner that a piece of type nShape touches, as REMEMBER_
    ''' flags. A square touches all four (15 = 1+2+4+8). Triangles and ovals touch only the two
    ''' sides meeting at the tile centre: 10 is right and bottom for quadrant 0, 9 is left and
    ''' bottom for 1, 6 is right and top for 2, and 5 is left and top for 3. Empty touches none.
    ''' </summary>
    Private Function GetShapeCornerSide(ByVal nCorner As Integer, ByVal nShape As Integer) As Integer
        GetShapeCornerSide = 0

        Select Case nShape
            Case QUADRANT_EMPTY
            Case QUADRANT_SQUARE
                GetShapeCornerSide = 15
            Case QUADRANT_OVAL, QUADRANT_TRIANGLE
                Select Case nCorner
                    Case Is = 0 : GetShapeCornerSide = 10
                    Case Is = 1 : GetShapeCornerSide = 9
                    Case Is = 2 : GetShapeCornerSide = 6
                    Case Is = 3 : GetShapeCornerSide = 5
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Fills pArH(x) with the height of a circle of radius nRadius at column x, for x from 0 to
    ''' nRadius - 1, rounded when stored in z. With nRadius 12: x = 0 gives 12, x = 5 gives sqrt 119
    ''' = 10.9 stored as 11, and x = 11 gives sqrt 23 = 4.8 stored as 5.
    ''' </summary>
    Private Sub FindOval(ByVal x0 As Integer, ByVal y0 As Integer, ByVal nRadius As Integer, ByVal pArH() As Integer)
        Dim z As Integer
        Dim x As Integer, y As Double
        For x = 0 To nRadius - 1
            y = System.Math.Sqrt(nRadius * nRadius - x * x)
            z = y
            If z > nRadius Then z = nRadius
            pArH(x) = z
        Next
    End Sub

    ''' <summary>
    ''' Ends the pressed look: stops ClickTimer and, if a cell is selected, unselects it and
    ''' schedules a repaint. The cursor is kept, so the answer slot still shows the clicked tile.
    ''' </summary>
    Private Sub ClearSelection()
        On Error Resume Next
        ClickTimer.Enabled = False

        ' With nothing selected there is nothing to redraw, so whichever of MouseUp and ClickTimer
        ' comes second causes no repaint.
        If m_nShapeSelectedAtX < 0 Then Exit Sub

        Dim nShapeOffsetAtX As Integer = m_nShapeSelectedAtX
        Dim nShapeOffsetAtY As Integer = m_nShapeSelectedAtY

        m_nShapeSelectedAtX = -1
        m_nShapeSelectedAtY = -1

        m_bNeedReconstruct = True
        Invalidate()

    End Sub

    ''' <summary>
    ''' Builds the history key: each operand's four codes as digits, with + or - before every
    ''' operand after the first; 0,0,2,0 plus 1,0,0,0 gives "0020+1000". The answer cell's position
    ''' is not part of the key.
    ''' </summary>
    Private Function QuestionToString(ByVal quest As Question) As String
        Dim sQuestion As String = ""
        Dim nShapeCount As Integer, nQuadrant As Integer
        For nShapeCount = 0 To quest.nShapeCount - 1
            If nShapeCount > 0 Then
                If quest.pluses(nShapeCount) Then
                    sQuestion &= "+"
                Else
                    sQuestion &= "-"
                End If
            End If
            For nQuadrant = 0 To QUADRANT_COUNT - 1
                sQuestion &= quest.shapes(nShapeCount, nQuadrant)
            Next
        Next

        Return sQuestion
    End Function

    ''' <summary>
    ''' Stops only ResultTimer, so a click still waiting for its tick raises no AnswerResult;
    ''' ClickTimer keeps running, and the function returns Nothing.
    ''' </summary>
    Function TurnOffTimers()
        'turn off any possible active timers
        ResultTimer.Enabled = False
        Return Nothing
    End Function

End Class

End Namespace
