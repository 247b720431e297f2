' Runs a tile-matching puzzle on screen: a grid of four-quadrant tiles, each quadrant empty or
' holding a value from 1 to 3, and above it a clue row of tiles joined by plus or minus signs that
' leads, after an arrow, to one grid tile. CreateRandomState builds a clue chain backwards from a
' random grid tile, and SetState shows it. A click on the grid may play a sound and shows a
' correct or wrong overlay, and 200 ms later OutcomeChanged is raised with the score. SetImages
' must run before LoadBoard or GenerateRandomBoard, because they read the sign image size. Drawing
' goes through a back buffer that is rebuilt only while NeedsRedraw is set, and unpressed grid
' tiles are copied from a cache bitmap built at load time.
Imports System
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Collections
Imports RedBit.Multimedia
Imports Imaging

Namespace TileGame
Partial Public Class BoardControl
    Inherits Control

#Region "Global"

    Public Const TileEmpty As Integer = 0
    Public Const TileOne As Integer = 1
    Public Const TileTwo As Integer = 2
    Public Const TileThree As Integer = 3
    Public Const TileThreeMax As Integer = 3
    Public Const TileFour As Integer = 4
    Public Const TileFourMax As Integer = 4

    ''' <summary>
    ''' Bit values 1, 2, 4 and 8, so several sides can be combined with Or.
    ''' </summary>
    Private Const BorderTop As Integer = 1
    Private Const BorderRight As Integer = 2
    Private Const BorderBottom As Integer = 4
    Private Const BorderLeft As Integer = 8
    Private Const BorderSize As Integer = 2

    ''' <summary>
    ''' Raised by the result timer after a click: bChecked tells whether the clicked tile was the
    ''' clue target, and iPoints is ComputeScore at that moment.
    ''' </summary>
    Friend Event OutcomeChanged(ByVal bChecked As Boolean, ByVal iPoints As Integer)

#End Region

#Region "Fields"

    ''' <summary>
    ''' Delays the OutcomeChanged report by 200 ms after a click, so the correct or wrong overlay is
    ''' seen first; ClearResult stops it.
    ''' </summary>
    Private WithEvents ResultTimer As New Timer()

    ''' <summary>
    ''' The first two images are the click overlays; plus and minus join clue tiles, the arrow comes
    ''' before the answer slot, and the question image fills that slot while no tile is chosen.
    ''' </summary>
    Private CorrectImage As Image
    Private WrongImage As Image
    Private PlusImage As Image
    Private MinusImage As Image

    Private ArrowImage As Image
    Private QuestionImage As Image

    Private ImageAttr_LabelBackground As New ImageAttributes()
#End Region

    Public Sub New()
        ' Pixels of exactly magenta are treated as transparent when an image is drawn with these
        ' attributes.
        ImageAttr_LabelBackground.SetColorKey(Color.Magenta, Color.Magenta)
    End Sub

#Region "Private methods"

    Public Sub SetImages(ByVal correctImg As Image, ByVal wrongImg As Image, ByVal plusImg As Image, ByVal minusImg As Image, ByVal arrowImg As Image, ByVal questionImg As Image)
        CorrectImage = correctImg
        WrongImage = wrongImg
        PlusImage = plusImg
        MinusImage = minusImg
        ArrowImage = arrowImg
        QuestionImage = questionImg
    End Sub

    ''' <summary>
    ''' Indexed (column, row, quadrant) with quadrant 0 to 3; each value is 0 for an empty quadrant,
    ''' otherwise a quadrant value.
    ''' </summary>
    Private BoardCells(,,) As Integer

    ''' <returns>New board (array of tiles)</returns>
    Public Function CloneCellValues() As Integer(,,)
        ' Copies element by element, so the caller can change the result without touching the
        ' board in use.
        Dim copy As Integer(,,) = New Integer(ColumnCount - 1, RowCount - 1, 3) {}
        For col As Integer = 0 To ColumnCount - 1
            For row As Integer = 0 To RowCount - 1
                For k As Integer = 0 To 3
                    copy(col, row, k) = BoardCells(col, row, k)
                Next
            Next
        Next
        Return copy
    End Function

    Public Sub LoadBoard(ByVal cells As Integer(,,))
        ' The dimensions come from the upper bounds of the given array, and its third dimension
        ' must reach index 3, since four quadrants are copied per cell.
        ColumnCount = cells.GetUpperBound(0) + 1
        RowCount = cells.GetUpperBound(1) + 1
        BoardCells = New Integer(ColumnCount - 1, RowCount - 1, 3) {}

        ' A new board drops any pressed or chosen cell, because those coordinates may not exist on
        ' it.
        Point1CX = -1
        Point1CY = -1
        Point2CX = -1
        Point2CY = -1

        'Compute the side length of every little window preserving aspect ratio
        Dim heightLimit As Integer = (Me.Height - (RowCount - 1) * 2 - 30) \ (RowCount + 1)
        Dim widthLimit As Integer = (Me.Width - (ColumnCount - 1) * 2 - 20) \ ColumnCount
        ' PlusImage is read here, so SetImages must have run first.
        Dim signLimit As Integer = CInt((Me.Width - 4 * PlusImage.Width) / 5)
        CellSize = Math.Min(widthLimit, heightLimit)
        CellSize = Math.Min(CellSize, signLimit)
        ' Whatever the limits above give, the cell side ends up as 64 pixels on a high-resolution
        ' layout and 32 otherwise, and all later geometry uses this value.
        If AppState.ScreenLayout.IsHighRes Then
            CellSize = 64
        Else
            CellSize = 32
        End If

        For i As Integer = 0 To ColumnCount - 1
            For j As Integer = 0 To RowCount - 1
                For k As Integer = 0 To 3
                    BoardCells(i, j, k) = cells(i, j, k)
                Next
            Next
        Next

        If Not BoardImage Is Nothing Then BoardImage.Dispose()
        ' Cache bitmap with cells packed edge to edge at (column * CellSize, row * CellSize);
        ' RenderBuffer copies each unpressed cell out of it at that same offset.
        BoardImage = New Bitmap(ColumnCount * CellSize, RowCount * CellSize)
        For w As Integer = 0 To ColumnCount - 1
            For h As Integer = 0 To RowCount - 1
                Dim cell(3) As Integer
                For i As Integer = 0 To 3
                    cell(i) = cells(w, h, i)
                Next

                Dim draw_g As Graphics = Graphics.FromImage(BoardImage)
                Call DrawCell(draw_g, w * CellSize, h * CellSize, CellSize, cell, False)
                draw_g.Dispose()
            Next
        Next

        NeedsRedraw = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Fills a columns-by-rows board with random tiles and loads it; every tile has at least one
    ''' filled quadrant, and no two tiles share a pattern.
    ''' </summary>
    Public Sub GenerateRandomBoard(ByVal columns As Integer, ByVal rows As Integer)
        Dim randomCells As Integer(,,) = New Integer(columns - 1, rows - 1, 3) {}

        Dim usedPatterns As New ArrayList()

        For y As Integer = 0 To columns - 1
            For k As Integer = 0 To rows - 1
                Dim quadrantFills(3) As Integer
RerandomizeGunPosition:
                Dim patternKey As String = ""
                For i As Integer = 0 To 3
                    ' Each quadrant is empty with a one-in-two chance, otherwise it gets a value
                    ' from 1 to 3, since Random.Next(1, 4) excludes 4.
                    If RandomGen.Next() Mod 2 = 0 Then
                        quadrantFills(i) = 0
                    Else
                        quadrantFills(i) = RandomGen.Next(1, 4)
                    End If
                    ' Quadrant values are single digits, so the four-character key, for example
                    ' 1023, identifies the pattern exactly.
                    patternKey = patternKey & quadrantFills(i)
                Next
                ' An all-empty tile or a repeated pattern is drawn again; there are 255 non-empty
                ' patterns in total.
                If patternKey = "0000" Then GoTo RerandomizeGunPosition
                If usedPatterns.IndexOf(patternKey) >= 0 Then GoTo RerandomizeGunPosition

                usedPatterns.Add(patternKey)

                For j As Integer = 0 To 3
                    randomCells(y, k, j) = quadrantFills(j)
                Next
            Next
        Next

        Call LoadBoard(randomCells)

    End Sub

    ''' <summary>
    ''' Holds the StateKey strings of every clue shown since the last ClearSeenStates, so callers
    ''' can avoid repeating a puzzle.
    ''' </summary>
    Private SeenStates As New ArrayList()

    Public Sub ClearSeenStates()

        SeenStates.Clear()

    End Sub

    ''' <summary>
    ''' Stores each key only once; HasSeenState checks it with a linear pass over the list.
    ''' </summary>
    Public Sub RecordState(ByVal sa As BoardState)
        If Not HasSeenState(sa) Then
            SeenStates.Add(StateKey(sa))
        End If
    End Sub

    Public Function HasSeenState(ByVal sa As BoardState) As Boolean
        Dim candidateKey As String = StateKey(sa)
        For Each occupied As String In SeenStates
            If occupied = candidateKey Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Works backwards from a random grid tile. Each level from lvl - 1 down to 1 either takes some
    ''' quadrants away (a split, shown as plus) or adds new quadrant values (a raise, shown as
    ''' minus), and what remains becomes tile 0. Read forwards, tile 0 combined with each later tile
    ''' in order gives the target. Cells has rows 0 to 3 only.
    ''' </summary>
    Public Function CreateRandomState(ByVal lvl As Integer) As BoardState
        Dim newState As New BoardState()
        newState.MoveCount = lvl

        Dim c1 As Integer = RandomGen.Next(0, ColumnCount)
        Dim c2 As Integer = RandomGen.Next(0, RowCount)

        newState.TargetColumn = c1
        newState.TargetRow = c2

        Dim targetTile As Integer() = New Integer(3) {}
        For i As Integer = 0 To 3
            targetTile(i) = BoardCells(c1, c2, i)
        Next
        ' Example with target 1203 and lvl 2: a split at level 1 might keep 1000, leaving 0203 as
        ' tile 0, which is shown as 0203 + 1000 -> 1203. A raise from target 1000 might add 0200,
        ' giving tile 0 as 1200, shown as 1200 - 0200 -> 1000.
        For level As Integer = lvl - 1 To 1 Step -1
            Dim filledCount As Integer = 0
            For j As Integer = 0 To 3
                If targetTile(j) <> 0 Then
                    filledCount = filledCount + 1
                End If
            Next
            Dim splitLevel As Boolean
            ' One filled quadrant cannot be split into two non-empty parts, and four filled
            ' quadrants leave no room to raise, so both cases are forced. The running tile never
            ' becomes empty, because a split keeps at least one quadrant and a raise only adds.
            If filledCount = 1 Then
                splitLevel = False
            ElseIf filledCount = 4 Then
                splitLevel = True
            Else
                ' Otherwise plus or minus is chosen with equal chance.
                splitLevel = Not (RandomGen.Next() Mod 2 = 0)
            End If
            newState.SeparatorFlags(level) = splitLevel
            If splitLevel Then
                'derive lower level
                Dim keptCount As Integer
                Do
                    keptCount = 0
                    For j As Integer = 0 To 3
                        If targetTile(j) = 0 Then
                            newState.Cells(level, j) = 0
                        Else
                            If RandomGen.Next() Mod 2 = 0 Then
                                newState.Cells(level, j) = targetTile(j)
                                keptCount = keptCount + 1
                            Else
                                newState.Cells(level, j) = 0
                            End If
                        End If
                    Next

                    ' The split part must be a non-empty proper subset, so both the shown tile and
                    ' the remainder keep at least one quadrant.
                    If keptCount = 0 Or keptCount = filledCount Then Continue Do

                    ' Rejects a tile identical to the one just built at the level above, so
                    ' neighbouring clue tiles differ; the first level built has nothing to compare
                    ' with.
                    If level <> lvl - 1 Then
                        Dim sameaslast As Boolean = True
                        For j As Integer = 0 To 3
                            If newState.Cells(level, j) <> newState.Cells(level + 1, j) Then
                                sameaslast = False
                                Exit For
                            End If
                        Next
                        If sameaslast Then Continue Do
                    End If

                    Exit Do
                Loop

                For j As Integer = 0 To 3
                    ' Removes the split quadrants from the running tile; read forwards, plus adds
                    ' them back.
                    If newState.Cells(level, j) <> 0 Then targetTile(j) = 0
                Next
            Else
                'raise higher level
                Dim addedCount As Integer
                Do
                    addedCount = 0
                    For j As Integer = 0 To 3
                        If targetTile(j) <> 0 Then
                            newState.Cells(level, j) = 0
                        Else
                            If RandomGen.Next() Mod 2 = 0 Then
                                ' New quadrants go only where the running tile is empty, with
                                ' values from 1 to 3.
                                newState.Cells(level, j) = RandomGen.Next(1, 4)
                                addedCount = addedCount + 1
                            Else
                                newState.Cells(level, j) = 0
                            End If
                        End If
                    Next

                    If addedCount = 0 Then Continue Do

                    If level <> lvl - 1 Then
                        Dim sameaslast As Boolean = True
                        For j As Integer = 0 To 3
                            If newState.Cells(level, j) <> newState.Cells(level + 1, j) Then
                                sameaslast = False
                                Exit For
                            End If
                        Next
                        If sameaslast Then Continue Do
                    End If

                    Exit Do
                Loop

                For j As Integer = 0 To 3
                    ' Adds the raised quadrants to the running tile; read forwards, minus removes
                    ' them again.
                    If newState.Cells(level, j) <> 0 Then targetTile(j) = newState.Cells(level, j)
                Next
            End If
        Next

        ' Level 0 holds what is left after all the steps, and it is the first tile of the clue
        ' row.
        For i As Integer = 0 To 3
            newState.Cells(0, i) = targetTile(i)
        Next

        Return newState
    End Function

    ''' <summary>
    ''' Records the clue's key and clears any pressed or chosen cell, so the answer slot shows the
    ''' question image again, then schedules a redraw.
    ''' </summary>
    Public Sub SetState(ByVal sa As BoardState)
        CurrentState = sa
        Call RecordState(sa)
        Point1CX = -1
        Point1CY = -1
        Point2CX = -1
        Point2CY = -1

        NeedsRedraw = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Example: a 4 by 3 board with a clue of 3 tiles scores 12 + 5 * 3 = 27.
    ''' </summary>
    Public Function ComputeScore() As Integer
        'Compute the score
        Return ColumnCount * RowCount + 5 * CurrentState.MoveCount
    End Function
#End Region

#Region "Picture control"

    Private CurrentState As New BoardState()
    Private ColumnCount As Integer = 0
    Private RowCount As Integer = 0

    Private CellSize As Integer ' Side length of each cells
    ''' <summary>
    ''' The cell drawn pressed, or -1 when there is none; ReleasePress clears it on mouse up or when
    ''' the click timer fires.
    ''' </summary>
    Private Point1CX As Integer = -1
    Private Point1CY As Integer = -1
    ''' <summary>
    ''' The cell shown after the arrow as the player's answer, or -1 to show the question image; it
    ''' outlives the press and is reset only by SetState and LoadBoard.
    ''' </summary>
    Private Point2CX As Integer = -1
    Private Point2CY As Integer = -1
    Private BoardImage As Image
    Private BackBuffer As Image
    ''' <summary>
    ''' Set by every change that affects the picture; OnPaint rebuilds the back buffer only while it
    ''' is true.
    ''' </summary>
    Private NeedsRedraw As Boolean = True
    ''' <summary>
    ''' Overlay for the last click, either CorrectImage or WrongImage; ResultTimerTick compares it
    ''' by reference and then clears it.
    ''' </summary>
    Private Hits_img As Image
#End Region

#Region "Picture movement"

    Private RandomGen As New System.Random()

#End Region

#Region "Overriding Protected Functions"

    ''' <summary>
    ''' Left empty so the background is not erased before OnPaint, which covers the control with the
    ''' full back buffer; erasing first would flicker.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If NeedsRedraw Or BackBuffer Is Nothing Then
            RenderBuffer()
        End If
        e.Graphics.DrawImage(BackBuffer, 0, 0)
    End Sub

    ''' <summary>
    ''' Resizing changes the centering, so the buffer, which is sized to the control, must be
    ''' rebuilt.
    ''' </summary>
    Private Sub BoardResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        NeedsRedraw = True
        Invalidate()
    End Sub

    Private Sub BoardMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' AppState.IsEnabled is set to True while a click's result is pending and back to False by
        ' ResultTimerTick, so clicks in between are ignored.
        If AppState.IsEnabled Then Return

        Dim x, y As Integer
        Dim rawWidth As Integer = ColumnCount * CellSize + (ColumnCount - 1) * 2
        Dim rawHeight As Integer = RowCount * CellSize + (RowCount - 1) * 2
        Dim width As Integer = CellSize
        ' Vertical free space is split into three equal gaps: above the clue row, between the clue
        ' row and the grid, and below the grid. Example: height 300, CellSize 32 and 3 rows give
        ' rawHeight 100, iTop 56 and boardTop 144.
        Dim iTop As Integer = CInt((Me.Height - width - rawHeight) / 3)
        Dim iLeft As Integer = CInt((Me.Width - rawWidth) / 2)
        Dim boardTop As Integer = iTop * 2 + width

        ' Find the cell that was clicked
        If e.X < iLeft Or e.Y < boardTop Then Return
        ' Each cell plus its 2-pixel gap spans CellSize + 2. Example with CellSize 32 and iLeft
        ' 10: e.X 43 gives x 0 but lies past 42, the cell's right edge, so the click falls in the
        ' gap and is dropped below.
        x = (e.X - iLeft) \ (CellSize + 2)
        y = (e.Y - boardTop) \ (CellSize + 2)

        If x >= ColumnCount Or y >= RowCount Then Return
        If e.X >= iLeft + x * (CellSize + 2) + CellSize Then Return
        If e.Y >= boardTop + y * (CellSize + 2) + CellSize Then Return

        ' A click on the cell that is already pressed is ignored.
        If x = Point1CX And y = Point1CY Then Return

        AppState.IsEnabled = True

        ' Releases any earlier press and arms a 200 ms timer that releases this one even if no
        ' mouse up arrives.
        ReleasePress()
        ClickTimer.Interval = 200
        ClickTimer.Enabled = True

        If x = CurrentState.TargetColumn And y = CurrentState.TargetRow Then
            If AppState.ProgramOptions.SoundOption = "1" Then
                AppState.LeftSpeaker.playSound(AppState.StartSound)
            End If
            Me.Hits_img = Me.CorrectImage
        Else
            If AppState.ProgramOptions.SoundOption = "1" Then
                AppState.LeftSpeaker.playSound(AppState.DoorSound)
            End If
            Me.Hits_img = Me.WrongImage
        End If
        ResultTimer.Interval = 200
        ResultTimer.Enabled = True

        Point1CX = x
        Point1CY = y

        Point2CX = x
        Point2CY = y

        NeedsRedraw = True
        Invalidate()

        ' Refresh paints at once instead of waiting for the queued invalidation, so the pressed
        ' cell and the overlay appear together with the sound.
        Refresh()
    End Sub

    Private Sub BoardMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ReleasePress()
    End Sub

    Private Sub ClickTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClickTimer.Tick
        ReleasePress()
    End Sub

#End Region

#Region "Shower"

    Private BufferGraphics As Graphics

    ''' <summary>
    ''' Rebuilds the whole picture: the clue row across the top, then the arrow and answer slot, the
    ''' grid below, and the result overlay on top. A fresh bitmap the size of the control is made
    ''' each time.
    ''' </summary>
    Private Sub RenderBuffer()
        NeedsRedraw = False

        If Not BufferGraphics Is Nothing Then BufferGraphics.Dispose()
        If Not BackBuffer Is Nothing Then BackBuffer.Dispose()
        BackBuffer = New Bitmap(Me.Width, Me.Height)
        BufferGraphics = Graphics.FromImage(BackBuffer)

        BufferGraphics.Clear(Color.LightGreen)
        '{ Clear the background }

        Dim iLeft As Integer
        Dim iTop As Integer
        Dim rawWidth As Integer = ColumnCount * CellSize + (ColumnCount - 1) * 2
        Dim rawHeight As Integer = RowCount * CellSize + (RowCount - 1) * 2
        Dim width As Integer = Me.CellSize

        ' Width of the clue row, used to center it: MoveCount tiles plus the answer slot, and
        ' MoveCount images as wide as PlusImage for the signs and the arrow. Example: MoveCount 3,
        ' sign width 16 and CellSize 32 give 48 + 128 = 176.
        Dim BRTLeft As Integer = CurrentState.MoveCount * PlusImage.Width + (CurrentState.MoveCount + 1) * CellSize
        '{ This function is to compute the start position so that the board is in the center of the window }

        iTop = CInt((Me.Height - width - rawHeight) / 3)
        iLeft = CInt((Me.Width - BRTLeft) / 2)
        '{ starts from left, one empty, repeats }

        For i As Integer = 0 To CurrentState.MoveCount - 1
            ' There is no sign before the first tile; SeparatorFlags(i) chooses plus or minus
            ' before tile i, so index 0 is not read here.
            If i > 0 Then
                Dim img As Image = IIf(CurrentState.SeparatorFlags(i), Me.PlusImage, Me.MinusImage)
                BufferGraphics.DrawImage(img, iLeft, CInt(iTop + (CellSize - img.Height) / 2))
                iLeft += img.Width
            End If

            Dim cell(3) As Integer
            For k As Integer = 0 To 3
                cell(k) = Me.CurrentState.Cells(i, k)
            Next
            Me.DrawCell(BufferGraphics, iLeft, iTop, CellSize, cell, False)
            iLeft += CellSize
        Next

        BufferGraphics.DrawImage(Me.ArrowImage, iLeft, CInt(iTop + (CellSize - Me.ArrowImage.Height) / 2))
        iLeft += Me.ArrowImage.Width

        ' While Point2CX is set, the slot shows the chosen grid tile; otherwise it shows the
        ' question image scaled to one cell.
        If Point2CX >= 0 Then
            Dim cell(3) As Integer
            For k As Integer = 0 To 3
                cell(k) = BoardCells(Point2CX, Point2CY, k)
            Next

            DrawCell(BufferGraphics, iLeft, iTop, CellSize, cell, False)
        Else
            BufferGraphics.DrawImage(Me.QuestionImage, New Rectangle(iLeft, iTop, CellSize, CellSize), New Rectangle(0, 0, Me.QuestionImage.Width, Me.QuestionImage.Height), GraphicsUnit.Pixel)
        End If

        '{ Draw boxes }
        For i As Integer = 0 To ColumnCount - 1
            For k As Integer = 0 To RowCount - 1
                Dim chosen As Object
                ' Only the pressed cell is drawn live with the sunken look; the other cells come
                ' from the BoardImage cache.
                chosen = (i = Point1CX And k = Point1CY)

                Dim cell(3) As Integer
                For j As Integer = 0 To 3
                    cell(j) = BoardCells(i, k, j)
                Next

                ' Uses the same origin as BoardMouseDown, so hit testing matches these positions.
                Dim x As Integer = CInt((Me.Width - rawWidth) / 2 + (CellSize + 2) * i)
                Dim y As Integer = iTop * 2 + width + (CellSize + 2) * k

                If chosen Then
                    DrawCell(BufferGraphics, x, y, CellSize, cell, chosen)
                Else
                    BufferGraphics.DrawImage(Me.BoardImage, New Rectangle(x, y, Me.CellSize, Me.CellSize), New Rectangle(i * CellSize, k * CellSize, Me.CellSize, Me.CellSize), GraphicsUnit.Pixel)
                End If
            Next
        Next

        '{ Draw result }
        If Not Me.Hits_img Is Nothing Then
            ' The overlay is centered at 256 pixels on high-resolution layouts and at 128 on
            ' low-resolution ones, taken from the top-left 128 by 128 pixels of the image; with
            ' neither layout, no overlay is drawn.
            If AppState.ScreenLayout.IsHighRes Then
                BufferGraphics.DrawImage(Me.Hits_img, New Rectangle(CInt((Me.Width - 256) / 2), CInt((Me.Height - 256) / 2), 256, 256), 0, 0, 128, 128, GraphicsUnit.Pixel, AppState.DimAttributes)
            ElseIf AppState.ScreenLayout.IsLowRes Then
                BufferGraphics.DrawImage(Me.Hits_img, New Rectangle(CInt((Me.Width - 128) / 2), CInt((Me.Height - 128) / 2), 128, 128), 0, 0, 128, 128, GraphicsUnit.Pixel, AppState.DimAttributes)
            End If
        End If
    End Sub

    Private Sub DrawCell(ByVal linjie As Graphics, ByVal iLeft As Integer, ByVal iTop As Integer, _
                           ByVal width As Integer, ByVal cell() As Integer, ByVal chosen As Boolean)
        ' The pattern area is inset 3 pixels and split into halves: a 32-pixel cell gives a
        ' halfwidth of 13, and a 64-pixel cell gives 29.
        Dim halfwidth As Integer = CInt((width - 4 - 2) / 2)
        Dim iAdd As Integer = 0
        ' A pressed cell shifts its pattern one pixel right and down.
        If chosen Then iAdd = 1

        DrawCellFrame(linjie, iLeft, iTop, width, chosen)
        DrawCellPattern(linjie, iLeft + 3 + iAdd, iTop + 3 + iAdd, halfwidth, cell)
    End Sub

    ''' <summary>
    ''' Normal cells get a 2-pixel light top and left edge over the ImageAttr_LabelFont face, so
    ''' they look raised. Pressed cells get a 1-pixel dark top and left edge over a light face, so
    ''' they look sunk. The bottom and right edges are always dark.
    ''' </summary>
    Private Sub DrawCellFrame(ByVal linjie As Graphics, ByVal iLeft As Integer, ByVal iTop As Integer, ByVal width As Integer, ByVal pressed As Boolean)
        Dim bigBrush, smallBrush As Brush
        Dim pad As Integer = 2
        bigBrush = LightBrush
        smallBrush = ImageAttr_LabelFont
        If pressed Then
            pad = 1
            bigBrush = DarkBrush
            smallBrush = LightBrush
        End If

        linjie.FillRectangle(smallBrush, iLeft, iTop, width, width)
        linjie.FillRectangle(bigBrush, iLeft, iTop, width, pad)
        linjie.FillRectangle(bigBrush, iLeft, iTop, pad, width)

        linjie.FillRectangle(DarkBrush, iLeft, iTop + width - pad, width, pad)
        linjie.FillRectangle(DarkBrush, iLeft + width - pad, iTop, pad, width)
        ' The top-right and bottom-left corner pixels take the top-left colour, so the bevel edges
        ' meet diagonally.
        linjie.FillRectangle(bigBrush, iLeft + width - pad, iTop, 1, 1)
        linjie.FillRectangle(bigBrush, iLeft, iTop + width - pad, 1, 1)
    End Sub

#End Region

#Region "Pangshou affliate"

    ''' <summary>
    ''' Colour 0 gives 0, colour 1 gives 15, and colours 2 and 3 give 10, 9, 6 or 5 for iTiles 0 to
    ''' 3; any other input falls through and returns the Integer default of 0.
    ''' </summary>
    Private Function TileInset(ByVal iTiles As Integer, ByVal iColor As Integer) As Integer
        If iColor = 0 Then
            Return 0
        ElseIf iColor = 2 Or iColor = 3 Then
            Select Case iTiles
                Case 0
                    Return 10
                Case 1
                    Return 9
                Case 2
                    Return 6
                Case 3
                    Return 5
            End Select
        ElseIf iColor = 1 Then
            Return 15
        End If
    End Function

    ''' <summary>
    ''' Fills profile(x) with the rounded height sqrt(width² - x²) of a quarter circle of radius
    ''' width, for x from 0 to width - 1, so profile needs at least width entries. Example: width 10
    ''' and x 6 give 8.
    ''' </summary>
    Private Sub ComputeCircleProfile(ByVal iLeft As Integer, ByVal iTop As Integer, ByVal width As Integer, ByVal profile() As Integer)
        For x As Integer = 0 To width - 1
            Dim y As Double = Sqrt(width * width - x * x)
            Dim yy As Integer = CType(y, Integer)
            If yy > width Then yy = width
            profile(x) = yy
        Next
    End Sub

    ''' <summary>
    ''' Stops the click timer first so it cannot fire again, then clears only the pressed cell; the
    ''' chosen tile in the answer slot stays.
    ''' </summary>
    Private Sub ReleasePress()
        On Error Resume Next
        ClickTimer.Enabled = False

        If Point1CX < 0 Then
            Return
        End If

        Dim x As Integer = Point1CX
        Dim y As Integer = Point1CY

        Point1CX = -1
        Point1CY = -1

        NeedsRedraw = True
        Invalidate()
    End Sub

#End Region

#Region "Linking"

    ''' <summary>
    ''' Example: tiles 0203 and 1000 with a plus flag on tile 1 give 0203+1000. TargetColumn and
    ''' TargetRow are not part of the key, so equal clue rows count as the same state.
    ''' </summary>
    Private Function StateKey(ByVal sa As BoardState) As String
        Dim __str As String = ""
        For i As Integer = 0 To sa.MoveCount - 1
            If i > 0 Then
                If sa.SeparatorFlags(i) Then
                    __str = __str & "+"
                Else
                    __str = __str & "-"
                End If
            End If
            For j As Integer = 0 To 3
                __str = __str & sa.Cells(i, j)
            Next
        Next
        Return __str
    End Function

#End Region

#Region "Timer Handlers"

    ''' <summary>
    ''' Disables itself so it runs once per click, reports the result with the current score,
    ''' removes the overlay and clears AppState.IsEnabled so clicks are accepted again.
    ''' </summary>
    Private Sub ResultTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultTimer.Tick
        On Error Resume Next
        ResultTimer.Enabled = False
        If Me.Hits_img Is Me.CorrectImage Then
            RaiseEvent OutcomeChanged(True, ComputeScore())
        End If
        If Me.Hits_img Is Me.WrongImage Then
            RaiseEvent OutcomeChanged(False, ComputeScore())
        End If

        Me.Hits_img = Nothing

        NeedsRedraw = True
        AppState.IsEnabled = False
        Invalidate()
    End Sub

#End Region

#Region "Moving direction"
    ''' <summary>
    ''' Stopping the timer cancels the OutcomeChanged report of a pending click.
    ''' </summary>
    Public Function ClearResult()
        ResultTimer.Enabled = False

    End Function
#End Region

#Region "Coder"

#Region "cell"
    ''' <summary>
    ''' Cells(level, quadrant) holds up to four tiles of four quadrants each, with level 0 shown
    ''' first. SeparatorFlags(i) picks plus (True) or minus before tile i. MoveCount is the number
    ''' of tiles shown, and TargetColumn and TargetRow name the grid tile the clue leads to.
    ''' </summary>
    Public Class BoardState
        Public Cells(3, 3) As Integer
        Public SeparatorFlags(3) As Boolean
        Public MoveCount As Integer = 0

        Public TargetColumn As Integer
        Public TargetRow As Integer
    End Class
#End Region

#Region "Brushes"

    Private ImageAttr_LabelHighFill As New SolidBrush(Color.FromArgb(255, 206, 0))
    Private ImageAttr_LabelHighBorder As New Pen(Color.FromArgb(255, 206, 0))
    Private ImageAttr_LabelBright As New SolidBrush(Color.FromArgb(255, 255, 107))
    Private ImageAttr_LabelBrightBorder As New Pen(Color.FromArgb(255, 255, 107))
    Private ImageAttr_LabelShadow As New SolidBrush(Color.FromArgb(231, 107, 0))
    Private ImageAttr_LabelShadowBorder As New Pen(Color.FromArgb(231, 107, 0))
    Private ImageAttr_LabelBorder As New SolidBrush(Color.FromArgb(90, 24, 148))
    Private ImageAttr_LabelBorderBorder As New Pen(Color.FromArgb(90, 24, 148))
    Private ImageAttr_LabelBopo As New SolidBrush(Color.FromArgb(115, 49, 148))
    Private ImageAttr_LabelBopoBorder As New Pen(Color.FromArgb(115, 49, 148))
    Private ImageAttr_LabelFont As New SolidBrush(Color.FromArgb(123, 57, 173))
    ''' <summary>
    ''' Face and edge colours used by DrawCellFrame together with ImageAttr_LabelFont.
    ''' </summary>
    Private LightBrush As New SolidBrush(Color.FromArgb(181, 132, 222))
    Private DarkBrush As New SolidBrush(Color.FromArgb(57, 24, 107))
    ''' <summary>
    ''' Releases a press after the 200 ms interval set in BoardMouseDown.
    ''' </summary>
    Private WithEvents ClickTimer As New Timer()

#End Region

#End Region

End Class
End Namespace
