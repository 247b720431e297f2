' A Windows Forms control that shows a chain of rigid polygon units. The user can drag the units,
' rotate them in 15-degree steps and mirror them, and units snap together point to point.
' BuildChain must run first, because it creates the units and sets the scale that every later
' placement uses; SetPattern then loads the pattern strings and the icon. OnResize creates the
' back buffer that OnPaint copies to the screen. While a unit is dragged, only that unit is
' redrawn over a cached layer holding everything else. When the mouse is released, the layout is
' measured against each pattern, and the first match raises LinkSelected with that pattern's
' index.
Imports System.Globalization
Imports Imaging

Namespace Linkage


    Partial Public Class LinkageControl

        Inherits System.Windows.Forms.Control

        ''' <summary>
        ''' One relative layout for the whole chain. Entry i-1 describes unit i as seen from unit 0:
        ''' the distance between their pivots, unit 0's angle measured against the pivot-to-pivot
        ''' direction, unit i's angle measured the same way, and each unit's mirror direction (1 or
        ''' -1). ParsePattern fills it from a pattern string, and MouseUp fills it from the current
        ''' screen layout, so the two can be compared entry by entry.
        ''' </summary>
        Private Class ChainPattern
            Public _endDirections() As Integer
            Public _segmentLengths() As Double
            Public _startAngles() As Double
            Public _endAngles() As Double

            Public _startDirections() As Integer
        End Class

        ' Delay before a tap flips the selected unit
        Private Const TapInterval As Integer = 400

        ' Distance within which unit points snap together
        Private Const SnapDistance As Integer = 32

        ' Events
        Friend Event LinkSelected(ByVal index As Integer)

        ' Point where the mouse button was pressed, angle before movement started
        Private _mouseDownY As Double, _mouseDownX As Double, _startAngle As Double
        Private _isMoving As Boolean
        ''' <summary>
        ''' Set from data(0) in BuildChain; it sizes _joints and _drawOrder and bounds every loop
        ''' over the units.
        ''' </summary>
        Private _jointCount As Integer
        ''' <summary>
        ''' Lets MouseMove act only between a press on this control and the matching release.
        ''' </summary>
        Private _mouseIsDown As Boolean = False
        ''' <summary>
        ''' Started on every mouse press. A qualifying MouseMove or the MouseUp disables it, so its
        ''' Tick, which mirrors the selected unit, fires only when the button is held for
        ''' TapInterval milliseconds without dragging.
        ''' </summary>
        Private WithEvents TapTimer As Timer = New Timer

        ' order of drawing
        Private _joints() As Joint
        ''' <summary>
        ''' A permutation of unit indices, with entry 0 topmost. MouseDown hit-tests from entry 0
        ''' upward, and DrawBackground paints from the last entry down to entry 0, so the unit hit
        ''' first is also painted last.
        ''' </summary>
        Private _drawOrder() As Integer

        ' Drawing images
        Private _buffer As Image, _bufferGraphics As Graphics
        Private _background As Image
        ''' <summary>
        ''' Background, icon and every unit except the active one; RedrawActiveJoint copies from it
        ''' to erase the active unit's old image during a drag.
        ''' </summary>
        Private _staticLayer As Image
        ''' <summary>
        ''' Screen area last covered by the active unit; its union with the new area is the region
        ''' repainted after each drag step.
        ''' </summary>
        Private _activeBounds As Rectangle
        ''' <summary>
        ''' Only the top-left 128x128 pixels of this image are drawn, centred and dimmed, by
        ''' RedrawAll.
        ''' </summary>
        Private _overlay As Image
        Private _outlinePen As Pen = New Pen(Color.Black)
        Private _fillBrush As Brush = New SolidBrush(Color.Gold)
        ''' <summary>
        ''' Used by DrawJoint for the selected unit and for the active unit; all other units get
        ''' _fillBrush.
        ''' </summary>
        Private _selectedBrush As Brush = New SolidBrush(Color.Goldenrod)
        Private _shadowBrush As Brush = New SolidBrush(Color.Black)
        Private _markerBrush As Brush = New SolidBrush(Color.Black)

        ' Index of last active unit
        Private _activeIndex As Integer = -1, _selectedIndex As Integer = -1
        ' Icon image
        Private _icon As Drawing.Image
        ' Units to display 
        Private _patterns() As String
        ' Default size of unit template
        Private _templateSize As Integer
        ' Transparent color of displayed units
        Private _transparentColor As Color
        ' Scale factor
        Private _scale As Double

        ''' <summary>
        ''' Double-precision point used for template shapes and pivots before they are scaled to
        ''' pixels.
        ''' </summary>
        Private Structure PointD
            ' x and y coordinates
            Dim X As Double
            Dim Y As Double
        End Structure
        ''' <summary>
        ''' One rigid unit. Its position is its pivot in pixels, its angle is in radians, and
        ''' direction 1 or -1 mirrors it horizontally about the pivot. _points is the integer screen
        ''' polygon, including a closing point equal to the first, and UpdateJointPoints recomputes
        ''' it from _polars whenever position, angle or direction changes.
        ''' </summary>
        Private Class Joint
            Public _index As Integer
            ' Coordinates
            Public _posX As Double
            Public _posY As Double
            ''' <summary>
            ''' Snapshot taken on mouse press for every unit, so a drag moves or rotates relative to
            ''' where the unit was at the press rather than adding up mouse steps.
            ''' </summary>
            Public _prevPosX As Double
            Public _prevPosY As Double
            Public _prevAngle As Double
            Public _angle As Double
            ' Relative width and height of the unit
            Public _offset As PointD
            ' Number of points in this unit
            Public _pointCount As Long
            ' Defined coordinates of points
            Public _points() As Point
            ' Polar coordinates
            Public _polars() As PolarOffset
            ' Direction
            Public _direction As Integer
        End Class
        ''' <summary>
        ''' A template point relative to the unit's pivot. The length is already multiplied by the
        ''' control scale. A negative length marks a point below the pivot, which lets an Atan-only
        ''' angle cover the full circle; see CalculatePolarOffsets.
        ''' </summary>
        Private Class PolarOffset
            Public _length As Double
            Public _polarAngle As Double

        End Class

        ''' <summary>
        ''' The flat data array is laid out as count, then for each unit: pivot X, pivot Y, n, and n
        ''' X/Y pairs. For example, {1, 5, 5, 3, 0,0, 10,0, 0,10} is one triangle with its pivot at
        ''' (5,5). Every pivot and polar length is then multiplied by one shared scale, so all units
        ''' keep their relative sizes.
        ''' </summary>
        Public Sub BuildChain(ByVal data() As Integer)
            Dim pos As Integer = 0
            Dim maxSize As Integer = 0
            _jointCount = data(pos)
            pos += 1
            ReDim _joints(_jointCount - 1)
            ReDim _drawOrder(_jointCount - 1)
            Dim shape() As PointD
            For i As Integer = 0 To _jointCount - 1
                Dim unit As Joint = New Joint
                _joints(i) = unit
                unit._index = i
                unit._angle = 0
                unit._offset.X = data(pos)
                pos += 1
                unit._offset.Y = data(pos)
                pos += 1
                ' One slot more than the points read, so the polygon can be closed by repeating
                ' its first point.
                unit._pointCount = data(pos) + 1
                pos += 1
                ReDim unit._points(CInt(unit._pointCount - 1))
                ReDim unit._polars(CInt(unit._pointCount - 1))
                ReDim shape(CInt(unit._pointCount - 1))
                For j As Integer = 0 To CInt(unit._pointCount - 2)
                    shape(j).X = data(pos)
                    pos += 1
                    shape(j).Y = data(pos)
                    pos += 1
                Next
                ' Closing the shape here means _points is always a closed ring, which
                ' IsPointInPolygon and the snapping loops rely on.
                shape(CInt(unit._pointCount - 1)).X = shape(0).X
                shape(CInt(unit._pointCount - 1)).Y = shape(0).Y
                ' The pivot given in the data is the centre for the polar offsets, so at angle 0
                ' and direction 1 UpdateJointPoints reproduces the template shape around
                ' _posX/_posY.
                CalculatePolarOffsets(unit._polars, shape, unit._offset)
                If unit._offset.X * 2 > maxSize Then
                    maxSize = CInt(unit._offset.X * 2)
                End If
                If unit._offset.Y * 2 > maxSize Then
                    maxSize = CInt(unit._offset.Y * 2)
                End If
                _drawOrder(i) = i
            Next
            ' Scale makes twice the largest extent fit the smaller side of the control. Example: a
            ' 400x300 control and a largest pivot offset of 50 give maxSize 100 and scale 300 /
            ' 200 = 1.5. Polar angles need no change under uniform scaling, so only lengths and
            ' pivots are multiplied below.
            _scale = Math.Min(Width, Height) / (maxSize * 2)
            For Each unit As Joint In _joints
                For k As Integer = 0 To unit._points.GetUpperBound(0)
                    unit._polars(k)._length *= _scale
                Next
                unit._offset.X *= _scale
                unit._offset.Y *= _scale
            Next
            ResetJoints()
            RedrawAll(False)
        End Sub

        ''' <summary>
        ''' ResetJoints walks _joints, so BuildChain must have run before this. CreateIcon disposes
        ''' the picture it receives, so the caller must not use that bitmap afterwards.
        ''' </summary>
        Public Sub SetPattern(ByVal templateSize As Integer, ByVal picture As Bitmap, ByVal ParamArray patterns() As String)
            _templateSize = templateSize
            If _icon IsNot Nothing Then _icon.Dispose()
            _icon = Nothing
            ' The top-left pixel defines the colour that CreateIcon clears the icon background to.
            _transparentColor = picture.GetPixel(0, 0)
            _patterns = patterns
            ResetJoints()
            CreateIcon(picture)
            ResetJoints()
            RedrawAll(False)
        End Sub

        Public Sub SetBackground(ByVal picture As Image)
            _background = picture
            RedrawAll(False)
        End Sub

        Public Sub SetOverlay(ByVal picture As Image)
            _overlay = picture
            RedrawAll(False)
        End Sub

        Public Function GetSelectedIndex() As Integer
            Return _selectedIndex
        End Function

        ''' <summary>
        ''' The index is stored without a range check; -1 means no selection.
        ''' </summary>
        Public Sub SetSelectedIndex(ByVal index As Integer)
            _selectedIndex = index
            RedrawAll(False)
        End Sub

        ''' <summary>
        ''' Mirroring only flips the sign of the X term in UpdateJointPoints, so the unit stays on
        ''' its pivot and keeps its angle.
        ''' </summary>
        Public Sub ToggleJointDirection(ByVal index As Integer)
            _joints(index)._direction = _joints(index)._direction * -1
            UpdateJointPoints(_joints(index), 0, 0, 0)
            RedrawAll(False)
        End Sub

        ''' <summary>
        ''' Valid only after SetPattern has stored the pattern array.
        ''' </summary>
        Public Function GetPatternCount() As Integer
            Return _patterns.GetUpperBound(0) + 1
        End Function

        ''' <summary>
        ''' Each unit is reset to direction 1 and spread along the horizontal midline, while its
        ''' angle is kept.
        ''' </summary>
        Public Sub ResetJoints()
            For Each unit As Joint In _joints
                unit._direction = 1
                ' Pivots sit at equal fractions of the width. Example: width 600 and 5 units give
                ' X = 100, 200, 300, 400, 500.
                unit._posX = Width * (unit._index + 1) / (_jointCount + 1)
                unit._posY = Height / 2
                UpdateJointPoints(unit, 0, 0, 0)
            Next
            RedrawAll(False)
        End Sub

        ''' <summary>
        ''' Rebuilds the layout from pattern string number index. Unit 0 is placed at the centre
        ''' with angle 0, every other unit is placed from its entry relative to unit 0, and then the
        ''' result is snapped and centred.
        ''' </summary>
        Public Sub ApplyPattern(ByVal index As Integer)
            Dim pattern As ChainPattern
            Dim offsetX As Integer, offsetY As Integer
            Dim code As String = _patterns(index)
            pattern = ParsePattern(code)
            _joints(0)._angle = 0
            _joints(0)._posX = Width / 2
            _joints(0)._posY = Height / 2
            UpdateJointPoints(_joints(0), 0, 0, 0)
            Dim minX As Integer, maxX As Integer, minY As Integer, maxY As Integer
            Dim length As Double, startAngle As Double, endAngle As Double
            Dim startDirection As Integer, endDirection As Integer
            Dim angle As Double
            For i As Integer = 1 To _jointCount - 1
                Dim unit As Joint = _joints(i)
                length = pattern._segmentLengths(i - 1)
                startAngle = pattern._startAngles(i - 1)
                endAngle = pattern._endAngles(i - 1)
                startDirection = pattern._startDirections(i - 1)
                endDirection = pattern._endDirections(i - 1)
                ' Unit 0's direction is overwritten for every segment, so it ends with the last
                ' segment's start direction.
                _joints(0)._direction = startDirection
                ' This inverts the start-angle formula in MouseUp: the direction from unit 0 to
                ' unit i is unit 0's angle minus startAngle, or its mirror image π minus that when
                ' unit 0 is flipped.
                If startDirection <> -1 Then
                    angle = _joints(0)._angle - startAngle
                Else
                    angle = Math.PI - _joints(0)._angle - startAngle
                End If
                ' Pattern lengths are in template units, so they are multiplied by _scale. Y is
                ' subtracted because screen Y grows downward while the angle is counted upward.
                unit._posX = _joints(0)._posX + Math.Cos(angle) * length * _scale
                unit._posY = _joints(0)._posY - Math.Sin(angle) * length * _scale
                unit._direction = endDirection
                If endDirection <> -1 Then
                    unit._angle = angle + endAngle
                Else
                    unit._angle = Math.PI - angle - endAngle
                End If
                ' Rounds to the nearest 45 degrees, so small numeric drift in the pattern values
                ' still gives straight edges.
                unit._angle = SnapAngle(unit._angle)
                UpdateJointPoints(unit, 0, 0, 0)
            Next
            ' Each unit is shifted 2 pixels right, then 2 pixels down, and settled on its own,
            ' with a full settle before and after each pass. Points already within snap distance
            ' of a neighbour's points are pulled back onto them, so the pattern ends up with
            ' coinciding points.
            SettleAllJoints()
            For i As Integer = 0 To _jointCount - 1
                _joints(i)._posX += 2
                UpdateJointPoints(_joints(i), 0, 0, 0)
                SettleJoint(i)
            Next
            SettleAllJoints()
            For i As Integer = 0 To _jointCount - 1
                _joints(i)._posY += 2
                UpdateJointPoints(_joints(i), 0, 0, 0)
                SettleJoint(i)
            Next
            SettleAllJoints()
            ' Starting values for the bounding box of every polygon point.
            minX = 10000
            maxX = -10000
            minY = 10000
            maxY = -10000
            For i As Integer = 0 To _jointCount - 1
                For k As Integer = 0 To CInt(_joints(i)._pointCount - 1)
                    If _joints(i)._points(k).X < minX Then
                        minX = _joints(i)._points(k).X
                    End If
                    If _joints(i)._points(k).X > maxX Then
                        maxX = _joints(i)._points(k).X
                    End If
                    If _joints(i)._points(k).Y < minY Then
                        minY = _joints(i)._points(k).Y
                    End If
                    If _joints(i)._points(k).Y > maxY Then
                        maxY = _joints(i)._points(k).Y
                    End If
                Next
            Next
            ' Centres the bounding box. Example: width 400 with minX 50 and maxX 250 gives (400 -
            ' 200) / 2 - 50 = 50, so the box moves to span 100..300.
            offsetX = CInt((Width - (maxX - minX)) / 2 - minX)
            offsetY = CInt((Height - (maxY - minY)) / 2 - minY)
            For i As Integer = 0 To _jointCount - 1
                _joints(i)._posX += offsetX
                _joints(i)._posY += offsetY
                UpdateJointPoints(_joints(i), 0, 0, 0)
            Next
            RedrawAll(False)
        End Sub

        ''' <summary>
        ''' Moves only the unit whose _index equals index, translating it by the smallest offset
        ''' that makes one of its points coincide with a point of another unit. Other units get zero
        ''' movement and are only recomputed.
        ''' </summary>
        Public Sub SettleJoint(ByVal index As Integer)
            ' The snap radius scales with the units and is truncated to whole pixels. Example:
            ' scale 0.5 gives 16.
            Dim snap As Integer = CInt(SnapDistance * _scale)
            Dim i As Integer, k As Integer, j As Integer, m As Integer
            Dim best As Double = snap
            Dim moveX As Integer, moveY As Integer, diffX As Integer, diffY As Integer, distance As Integer
            For i = 0 To _jointCount - 1
                With _joints(i)
                    moveX = 0
                    moveY = 0
                    ' Point 0 is skipped on both sides because it repeats the closing point, which
                    ' is already compared.
                    For k = 1 To CInt(._pointCount - 1)
                        For j = 0 To _jointCount - 1
                            If i <> j Then
                                For m = 1 To CInt(_joints(j)._pointCount - 1)
                                    diffX = _joints(j)._points(m).X - ._points(k).X
                                    diffY = _joints(j)._points(m).Y - ._points(k).Y
                                    ' A cheap square test comes first. Both axis differences must
                                    ' be below the snap radius before the Euclidean distance is
                                    ' taken.
                                    If Math.Abs(diffX) < snap And Math.Abs(diffY) < snap Then
                                        distance = CInt(Math.Sqrt(Math.Pow(diffX, 2) + Math.Pow(diffY, 2)))
                                        ' best persists across all candidate pairs, so the nearest
                                        ' pair within the radius wins. Ties keep the first pair
                                        ' found because the comparison is strict.
                                        If ._index = index And distance < best Then
                                            moveX = diffX
                                            moveY = diffY
                                            best = Math.Sqrt(Math.Pow(diffX, 2) + Math.Pow(diffY, 2))
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    Next
                    ' Adding the difference moves the chosen point of this unit onto the other
                    ' unit's point, up to the integer rounding in UpdateJointPoints.
                    ._posX = ._posX + moveX
                    ._posY = ._posY + moveY
                    UpdateJointPoints(_joints(i), 0, 0, 0)
                End With
            Next
        End Sub

        ''' <summary>
        ''' Units are settled in index order, so later units snap against positions that earlier
        ''' units have already taken in this pass.
        ''' </summary>
        Public Sub SettleAllJoints()
            For i As Integer = 0 To _jointCount - 1
                SettleJoint(i)
            Next
        End Sub

        ''' <summary>
        ''' Left empty because OnPaint copies a full-size buffer, and erasing the background first
        ''' would only cause flicker.
        ''' </summary>
        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        End Sub

        ''' <summary>
        ''' Relies on OnResize having created _buffer.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.DrawImage(_buffer, 0, 0)
        End Sub

        ''' <summary>
        ''' The buffers are recreated at the new size. Unit positions and _scale are not
        ''' recalculated here.
        ''' </summary>
        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If Not _bufferGraphics Is Nothing Then
                _bufferGraphics.Dispose()
            End If
            If Not _buffer Is Nothing Then
                _buffer.Dispose()
            End If
            If Not _staticLayer Is Nothing Then
                _staticLayer.Dispose()
            End If
            ' The buffers follow the control size, at least one pixel each way.
            _buffer = New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            _staticLayer = New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            _bufferGraphics = Graphics.FromImage(_buffer)
            RedrawAll(False)
        End Sub

        ''' <summary>
        ''' Hit-tests the press, brings the hit unit to the top, and snapshots every unit so that
        ''' MouseMove can work relative to the press. It also records the starting mouse angle
        ''' around the active unit's pivot for rotation.
        ''' </summary>
        Private Sub LinkageControl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
            Dim i As Integer, hitIndex As Integer
            Dim x As Integer = e.X
            Dim y As Integer = e.Y
            _mouseDownX = x
            _mouseDownY = y
            ' The previous selection is written to AppState.SelectedPage before it is cleared.
            If _selectedIndex <> -1 Then
                AppState.SelectedPage = _selectedIndex
            End If
            ' A press on empty space leaves _selectedIndex at -1 but keeps _activeIndex. A drag
            ' then rotates the last active unit, because MouseMove only translates when the two
            ' indices are equal.
            _selectedIndex = -1
            For k As Integer = 0 To _jointCount - 1
                hitIndex = _drawOrder(k)
                If IsPointInPolygon(_joints(hitIndex)._points, _mouseDownX, _mouseDownY) Then
                    ' Shifts the entries above the hit one place down and puts the hit at the
                    ' front. Example: order [2, 0, 1] with a hit at k = 2 becomes [1, 2, 0].
                    For m As Integer = k - 1 To 0 Step -1
                        _drawOrder(m + 1) = _drawOrder(m)
                    Next
                    _drawOrder(0) = hitIndex
                    _selectedIndex = hitIndex
                    _activeIndex = hitIndex
                    Exit For
                End If
            Next
            For i = 0 To _jointCount - 1
                With _joints(i)
                    ._prevPosY = ._posY
                    ._prevPosX = ._posX
                    ._prevAngle = ._angle
                End With
            Next
            ' The angle is Atan(dx/dy) from the pivot to the press, with π added when the press is
            ' above the pivot. Example: a press straight below the pivot gives 0, and one straight
            ' above gives π. MouseMove computes the same measure, so only the difference matters.
            If _activeIndex >= 0 Then
                If _mouseDownY = _joints(_activeIndex)._posY Then
                    _startAngle = Math.PI / 2
                Else
                    _startAngle = Math.Atan((_mouseDownX - _joints(_activeIndex)._posX) / (_mouseDownY - _joints(_activeIndex)._posY))
                End If
                If _mouseDownY < _joints(_activeIndex)._posY Then
                    _startAngle += Math.PI
                End If
            End If
            _mouseIsDown = True
            ' Arms the hold-to-mirror timer; see TapTimer_Tick.
            TapTimer.Interval = TapInterval
            TapTimer.Enabled = True
            RedrawAll(True)
        End Sub

        ''' <summary>
        ''' Translates the active unit when it is also the selected one; otherwise it rotates the
        ''' unit by the change in mouse angle since the press.
        ''' </summary>
        Private Sub LinkageControl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
            Dim angle As Double
            Dim unit As Joint
            Dim x As Integer = e.X
            Dim y As Integer = e.Y
            ' Ignored unless a button is held, the press happened on this control, and a unit is
            ' active.
            If e.Button = MouseButtons.None Or Not _mouseIsDown Or _activeIndex < 0 Then Exit Sub

            With _joints(_activeIndex)
                If y = ._posY Then
                    angle = Math.PI / 2
                Else
                    angle = Math.Atan((x - ._posX) / (y - ._posY))
                End If
                If y < ._posY Then
                    angle += Math.PI
                End If
            End With
            ' Clamping keeps a dragged pivot inside the control even when the mouse leaves it.
            If x < 0 Then x = 0
            If y < 0 Then y = 0
            If x > Width Then x = Width
            If y > Height Then y = Height
            unit = _joints(_activeIndex)
            ' Translation adds the mouse offset since the press to the pivot saved at the press.
            If _selectedIndex = _activeIndex Then
                unit._posX = unit._prevPosX + (x - _mouseDownX)
                unit._posY = unit._prevPosY + (y - _mouseDownY)
            Else
                If y = _joints(_activeIndex)._posY Then
                    angle = Math.PI / 2
                Else
                    angle = Math.Atan((x - _joints(_activeIndex)._posX) / (y - _joints(_activeIndex)._posY))
                End If
                If y < _joints(_activeIndex)._posY Then
                    angle += Math.PI
                End If
                ' The angle change is converted to degrees, floored to a multiple of 15 and turned
                ' back into radians. It is multiplied by direction so a mirrored unit follows the
                ' mouse the same way. Example: 0.5 rad = 28.6° gives Int(1.9) = 1, so 15°. A
                ' change of -5.7° gives Int(-0.38) = -1, so -15°.
                unit._angle = unit._prevAngle + Int((angle - _startAngle) * 180 / Math.PI / 15) * 15 * unit._direction / 180 * Math.PI
            End If
            ' Any drag cancels the pending mirror flip.
            TapTimer.Enabled = False
            UpdateJointPoints(unit, 0, 0, 0)
            RedrawActiveJoint()
        End Sub

        ''' <summary>
        ''' Snaps the released unit, then measures the whole layout relative to unit 0 and compares
        ''' it with every pattern in order. The first pattern that matches on all segments raises
        ''' LinkSelected with its index.
        ''' </summary>
        Private Sub LinkageControl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
            Dim current As ChainPattern
            Dim matched As Boolean
            Dim i As Integer, k As Integer
            Dim x As Integer = e.X
            Dim y As Integer = e.Y
            If x < 0 Then x = 0
            If y < 0 Then y = 0
            If x > Width Then x = Width
            If y > Height Then y = Height
            ' Snapping happens before the redraw and before measuring, so the match sees the
            ' snapped layout.
            If _activeIndex >= 0 Then
                SettleJoint(_activeIndex)
            End If
            _mouseDownX = x
            _mouseDownY = y
            RedrawAll(True)
            _mouseIsDown = False
            TapTimer.Enabled = False
            ' Built exactly the way ParsePattern shapes its result, one entry per unit after unit
            ' 0.
            current = New ChainPattern
            ReDim current._segmentLengths(_jointCount - 2)
            ReDim current._startAngles(_jointCount - 2)
            ReDim current._endAngles(_jointCount - 2)
            ReDim current._startDirections(_jointCount - 2)
            ReDim current._endDirections(_jointCount - 2)
            Dim startAngle As Double, endAngle As Double, distance As Double
            Dim startDirection As Integer, endDirection As Integer
            Dim direction As Double
            Dim target As ChainPattern
            Dim checkStart As Double, checkEnd As Double
            For i = 1 To _jointCount - 1
                distance = Math.Sqrt(Math.Pow(_joints(i)._posX - _joints(0)._posX, 2) + Math.Pow(_joints(i)._posY - _joints(0)._posY, 2))
                startDirection = _joints(0)._direction
                endDirection = _joints(i)._direction
                ' The Y difference is negated so the angle counts counter-clockwise on screen,
                ' matching the Cos/Sin placement in ApplyPattern.
                direction = Math.Atan2(-_joints(i)._posY + _joints(0)._posY, _joints(i)._posX - _joints(0)._posX)
                ' This is the inverse of ApplyPattern: a mirrored unit has its angle reflected (π
                ' minus angle) before the direction is subtracted.
                If _joints(0)._direction <> -1 Then
                    startAngle = _joints(0)._angle - direction
                Else
                    startAngle = Math.PI - _joints(0)._angle - direction
                End If
                If _joints(i)._direction <> -1 Then
                    endAngle = _joints(i)._angle - direction
                Else
                    endAngle = Math.PI - _joints(i)._angle - direction
                End If
                ' Both angles are brought into [0, 2π) so they can be compared with pattern values
                ' and mirrored as 2π minus the angle.
                Do While startAngle < 0
                    startAngle += 2 * Math.PI
                Loop
                Do While startAngle >= 2 * Math.PI
                    startAngle -= 2 * Math.PI
                Loop
                Do While endAngle < 0
                    endAngle += 2 * Math.PI
                Loop
                Do While endAngle >= 2 * Math.PI
                    endAngle -= 2 * Math.PI
                Loop
                current._segmentLengths(i - 1) = distance
                current._startAngles(i - 1) = startAngle
                current._endAngles(i - 1) = endAngle
                current._startDirections(i - 1) = startDirection
                current._endDirections(i - 1) = endDirection
            Next
            For i = 0 To _patterns.GetUpperBound(0)
                target = ParsePattern(_patterns(i))
                For k = 0 To _jointCount - 2
                    matched = False
                    ' The length tolerance is SnapDistance pixels at the current scale, with
                    ' pattern lengths scaled to pixels first. The product of the two directions
                    ' must also match, so a layout with both units mirrored can still match an
                    ' unmirrored pattern.
                    If Math.Abs(current._segmentLengths(k) - target._segmentLengths(k) * _scale) < SnapDistance * _scale And current._startDirections(k) * current._endDirections(k) = target._startDirections(k) * target._endDirections(k) Then
                        checkStart = current._startAngles(k)
                        checkEnd = current._endAngles(k)
                        ' If the whole pair is mirrored compared with the pattern, both angles are
                        ' reflected before comparing.
                        If current._startDirections(k) <> target._startDirections(k) Then
                            checkStart = 2 * Math.PI - checkStart
                            checkEnd = 2 * Math.PI - checkEnd
                        End If
                        ' IEEERemainder folds the difference into [-π, π], so 359° against 1°
                        ' counts as 2° apart. The tolerance is π/30, which is 6 degrees.
                        If Math.Abs(Math.IEEERemainder(checkStart - target._startAngles(k), 2 * Math.PI)) < Math.PI / 30 And Math.Abs(Math.IEEERemainder(checkEnd - target._endAngles(k), 2 * Math.PI)) < Math.PI / 30 Then
                            matched = True
                        End If
                    End If
                    If Not matched Then Exit For
                Next
                If matched Then Exit For
            Next
            ' After Exit For, i still holds the index of the matching pattern.
            If matched Then
                RaiseEvent LinkSelected(i)
            End If
        End Sub

        ' Actions
        Private Sub TapTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TapTimer.Tick
            ' The timer can fire after a press on empty space, where there is nothing to flip.
            If Me._selectedIndex < 0 Then Exit Sub
            ' The press selected this unit and also made it active, so redrawing the active unit
            ' shows the flip.
            _joints(_selectedIndex)._direction = _joints(_selectedIndex)._direction * -1

            UpdateJointPoints(_joints(_selectedIndex), 0, 0, 0)
            RedrawActiveJoint()

            ' One flip per press; the timer is re-armed only by the next MouseDown.
            TapTimer.Enabled = False
        End Sub

        ''' <summary>
        ''' Turns a unit's polar offsets into integer screen points. X = posX - sin(a)·len·direction
        ''' and Y = posY - cos(a)·len, where a is the point's polar angle plus the unit angle. A
        ''' positive angle turns the unit counter-clockwise on screen. Example: pivot (100,100) and
        ''' a point 10 above it (angle 0, length 10) gives (100, 90). The extra offset and angle
        ''' arguments are zero in every call shown here.
        ''' </summary>
        Private Sub UpdateJointPoints(ByVal unit As Joint, ByVal offsetX As Double, ByVal offsetY As Double, ByVal extraAngle As Double)
            ' Degrees to radians
            extraAngle = extraAngle * Math.PI / 180
            ' Process all the segments
            Dim prevX As Double, prevY As Double
            ' Points are handled in order, because each correction compares point i with the
            ' already corrected point i-1.
            For i As Integer = 0 To unit._pointCount - 1
                ' Angle of the point
                Dim pointAngle As Double = unit._polars(i)._polarAngle + unit._angle + extraAngle
                ' Current angle in degrees
                Dim degrees As Double = (unit._angle + extraAngle) / Math.PI * 180
                ' Current coordinates
                Dim pointX As Double = offsetX + unit._posX - Math.Sin(pointAngle) * unit._polars(i)._length * unit._direction
                Dim pointY As Double = offsetY + unit._posY - Math.Cos(pointAngle) * unit._polars(i)._length
                ' Set coordinates
                unit._points(i).X = pointX
                ' Assigning a Double to the Integer fields of Point rounds it, and the steps below
                ' correct what that rounding does to edges.
                unit._points(i).Y = pointY

                ' prevX/prevY hold the unrounded position of the previous point, while _points(i -
                ' 1) holds its rounded one.
                If i > 0 Then
                    ' Side extents
                    Dim sideX As Integer = Math.Abs(unit._points(i - 1).X - unit._points(i).X)
                    Dim sideY As Integer = Math.Abs(unit._points(i - 1).Y - unit._points(i).Y)

                    ' The real edge is a true diagonal, with X and Y deltas equal within 0.1. If
                    ' rounding made the pixel extents differ, point i is nudged until they are
                    ' equal again. Example: extents 5 and 7 become 6 and 6.
                    If Math.Abs(Math.Abs(pointX - prevX) - Math.Abs(pointY - prevY)) < 0.1 Then
                        ' With a difference of one, only one coordinate moves. The axis is chosen
                        ' by comparing each real delta with its rounded extent, and that
                        ' coordinate steps one pixel toward equal extents.
                        If Math.Abs(sideX - sideY) = 1 Then
                            ' If the difference is one, we have a discrepancy
                            If Math.Abs(pointX - prevX - sideX) > Math.Abs(pointY - prevY - sideY) Then
                                If sideX < sideY Then
                                    If unit._points(i).X >= unit._points(i - 1).X Then
                                        unit._points(i).X += 1
                                    Else
                                        unit._points(i).X -= 1
                                    End If
                                Else
                                    If unit._points(i).X >= unit._points(i - 1).X Then
                                        unit._points(i).X -= 1
                                    Else
                                        unit._points(i).X += 1
                                    End If
                                End If
                            Else
                                If sideY < sideX Then
                                    If unit._points(i).Y >= unit._points(i - 1).Y Then
                                        unit._points(i).Y += 1
                                    Else
                                        unit._points(i).Y -= 1
                                    End If
                                Else
                                    If unit._points(i).Y >= unit._points(i - 1).Y Then
                                        unit._points(i).Y -= 1
                                    Else
                                        unit._points(i).Y += 1
                                    End If
                                End If
                            End If
                        ElseIf Math.Abs(sideX - sideY) = 2 Then
                            ' If the difference is two, we would move both
                            If sideX < sideY Then
                                If unit._points(i).X >= unit._points(i - 1).X Then
                                    unit._points(i).X += 1
                                Else
                                    unit._points(i).X -= 1
                                End If
                                If unit._points(i).Y >= unit._points(i - 1).Y Then
                                    unit._points(i).Y -= 1
                                Else
                                    unit._points(i).Y += 1
                                End If
                            Else
                                If unit._points(i).X >= unit._points(i - 1).X Then
                                    unit._points(i).X -= 1
                                Else
                                    unit._points(i).X += 1
                                End If
                                If unit._points(i).Y >= unit._points(i - 1).Y Then
                                    unit._points(i).Y += 1
                                Else
                                    unit._points(i).Y -= 1
                                End If
                            End If
                        End If
                    Else
                        ' For units at a multiple of 45 degrees, an edge only one pixel off
                        ' horizontal or vertical is flattened to exactly horizontal or vertical.
                        If degrees Mod 45 = 0 Then
                            ' If no discrepancy, remove redundant sides
                            If sideX = 1 AndAlso sideY > 2 Then
                                unit._points(i).X = unit._points(i - 1).X
                            ElseIf sideY = 1 AndAlso sideX > 2 Then
                                unit._points(i).Y = unit._points(i - 1).Y
                            End If
                        End If
                    End If
                End If

                ' Unrounded values are kept so the next edge is tested against the true geometry
                ' rather than the nudged pixels.
                prevX = pointX : prevY = pointY
            Next

        End Sub

        ''' <summary>
        ''' Fast path used during a drag. It needs _staticLayer to hold everything except the active
        ''' unit, which RedrawAll builds whenever a unit is active.
        ''' </summary>
        Private Sub RedrawActiveJoint()
            If Me._activeIndex < 0 Then Exit Sub

            Dim unit As Joint = Me._joints(Me._activeIndex)

            ' Copying the cached layer over the old bounds erases the unit's previous image from
            ' the buffer.
            _bufferGraphics.DrawImage(_staticLayer, _activeBounds, _activeBounds, GraphicsUnit.Pixel)

            DrawJoint(_bufferGraphics, unit)
            Dim oldBounds As Rectangle = _activeBounds
            UpdateJointBounds(unit)
            ' The union covers both where the unit was and where it is now, and it is shown
            ' immediately rather than waiting for a paint message.
            PresentRegion(True, Rectangle.Union(oldBounds, _activeBounds))
        End Sub

        ''' <summary>
        ''' Rebuilds the whole buffer. With an active unit, everything else is drawn to _staticLayer
        ''' first, so that later drags only need RedrawActiveJoint. The active unit is then drawn on
        ''' top, whatever its place in the draw order.
        ''' </summary>
        Private Sub RedrawAll(ByVal immediate As Boolean)
            Dim g As Graphics, unit As Joint

            If Me._activeIndex >= 0 Then
                unit = Me._joints(Me._activeIndex)

                g = Graphics.FromImage(_staticLayer)
                DrawBackground(g, unit)
                g.Dispose()

                _bufferGraphics.DrawImage(_staticLayer, 0, 0)

                DrawJoint(_bufferGraphics, unit)
                UpdateJointBounds(unit)
            Else
                ' With no active unit, everything is drawn straight into the buffer and the active
                ' bounds are cleared.
                DrawBackground(_bufferGraphics, Nothing)

                _activeBounds = New Rectangle
            End If


            Dim area As Rectangle

            ' The overlay is drawn 256 pixels square on large screens and at 128 on small ones.
            ' With neither layout flag set, it is not drawn.
            If Not _overlay Is Nothing Then
                If AppState.ScreenLayout.LargeScreen Then
                    area = New Rectangle(CInt((Width - 256) / 2), CInt((Height - 256) / 2), 256, 256)

                    _bufferGraphics.DrawImage(_overlay, area, 0, 0, 128, 128, GraphicsUnit.Pixel, AppState.DimAttributes)
                ElseIf AppState.ScreenLayout.SmallScreen Then
                    area = New Rectangle(CInt((Width - 128) / 2), CInt((Height - 128) / 2), 128, 128)
                    _bufferGraphics.DrawImage(_overlay, area, 0, 0, 128, 128, GraphicsUnit.Pixel, AppState.DimAttributes)
                End If
            End If

            PresentRegion(immediate, New Rectangle(0, 0, Width, Height))
        End Sub
        ''' <summary>
        ''' Immediate drawing goes through CreateGraphics so mouse handlers see the result at once.
        ''' Otherwise the area is invalidated, and OnPaint copies the buffer later.
        ''' </summary>
        Private Sub PresentRegion(ByVal immediate As Boolean, ByVal area As Rectangle)
            If immediate Then
                Dim g As Graphics
                g = CreateGraphics()
                g.DrawImage(_buffer, area, area, GraphicsUnit.Pixel)
                g.Dispose()
            Else
                Invalidate(area)
            End If
        End Sub
        ' == summary: calculate polar coordinates of the points of the unit ==
        Private Sub CalculatePolarOffsets(ByVal offsets() As PolarOffset, ByVal shape() As PointD, ByVal pivot As PointD)
            ' Convert all to coordinates relative to the pivot point:
            For i As Integer = LBound(offsets) To UBound(offsets)
                Dim pointIndex As Integer = i

                ' Each point becomes an angle and a signed length around the pivot. Atan only
                ' returns (-π/2, π/2), so a point below the pivot (greater Y) is stored with a
                ' negative length. That flips the Sin/Cos terms in UpdateJointPoints back to the
                ' right side.
                offsets(i) = New PolarOffset

                ' Angle:
                If shape(pointIndex).Y = pivot.Y Then
                    ' Just to avoid dividing by zero
                    offsets(i)._polarAngle = If(shape(pointIndex).X > pivot.X, -Math.PI / 2, Math.PI / 2)
                Else
                    ' Atan(dx/dy) is zero for a point straight above or below the pivot. Points
                    ' level with the pivot are handled above: -π/2 to the right and π/2 to the
                    ' left, both with a positive length.
                    offsets(i)._polarAngle = Math.Atan((shape(pointIndex).X - pivot.X) / (shape(pointIndex).Y - pivot.Y))
                End If
                ' Negative angles are shifted by 2π, which leaves Sin and Cos unchanged.
                If offsets(i)._polarAngle < 0 Then offsets(i)._polarAngle = 2 * Math.PI + offsets(i)._polarAngle

                ' Length:
                offsets(i)._length = Math.Sqrt(Math.Pow(shape(pointIndex).X - pivot.X, 2) + Math.Pow(shape(pointIndex).Y - pivot.Y, 2))
                ' Example: a point 10 below the pivot gets angle 0 and length -10, so
                ' UpdateJointPoints gives Y = posY + 10.
                If shape(pointIndex).Y - pivot.Y > 0 Then offsets(i)._length = -offsets(i)._length
            Next
        End Sub

        ' == summary: Interpret string 'code' as unit code ==
        Private Function ParsePattern(ByVal code As String) As ChainPattern

            ' CDbl below uses the current culture, so one decoded string is replaced by the
            ' culture's decimal separator before parsing.
            code = code.Replace(StringDecoder.TextCodec.Decode("LAA="), NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)

            ' The characters of a second decoded string separate the fields. Empty fields are not
            ' removed, so the fields must be separated by exactly one delimiter.
            Dim parts As String() = code.Split(StringDecoder.TextCodec.Decode("IAA=").ToCharArray())
            Dim pattern As ChainPattern = New ChainPattern
            ' Sized from _jointCount, so the string must have been written for a chain of the same
            ' length.
            ReDim pattern._segmentLengths(0 To _jointCount - 2)
            ReDim pattern._startAngles(0 To _jointCount - 2)
            ReDim pattern._endAngles(0 To _jointCount - 2)
            ReDim pattern._startDirections(0 To _jointCount - 2)
            ReDim pattern._endDirections(0 To _jointCount - 2)
            Dim i As Integer = CInt(0)
            ' Each segment reads five fields in order: length, start angle, end angle, start
            ' direction, end direction. Extra fields are ignored, and too few fields make the
            ' indexing throw.
            Do While i <= CInt(_jointCount - 2)
                pattern._segmentLengths(i) = CDbl(parts(i * 5 + 0))
                pattern._startAngles(i) = CDbl(parts(i * 5 + 1))
                pattern._endAngles(i) = CDbl(parts(i * 5 + 2))
                pattern._startDirections(i) = CInt(parts(i * 5 + 3))
                pattern._endDirections(i) = CInt(parts(i * 5 + 4))
                i = CInt(i + 1)
            Loop

            Return pattern
        End Function

        ' == summary: Calculate the signed angle at the point px, py between the lines to x1, y1 and to x2, y2 ==
        Public Function GetSignedAngle( _
            ByVal x1 As Double, _
            ByVal y1 As Double, _
            ByVal px As Double, _
            ByVal py As Double, _
            ByVal x2 As Double, _
            ByVal y2 As Double _
            ) As Double

            ' Both vectors start at (px, py). Atan2 of their cross and dot products gives the turn
            ' from the first to the second, in (-π, π]. Example: (1,0) and (0,1) about the origin
            ' give dot 0 and cross 1, so π/2.
            Dim dot As Double, cross As Double
            dot = DotProduct(x1, y1, px, py, x2, y2)
            cross = CrossProduct(x1, y1, px, py, x2, y2)
            ' Calculating the angle, note that if both are 0, the angle does not exist, but Atan2 will give 0
            Dim result As Double = Math.Atan2(cross, dot)
            GetSignedAngle = result
        End Function
        ''' <summary>
        ''' Dot product of the vectors from (px, py) to (x1, y1) and to (x2, y2).
        ''' </summary>
        Private Function DotProduct( _
            ByVal x1 As Double, _
            ByVal y1 As Double, _
            ByVal px As Double, _
            ByVal py As Double, _
            ByVal x2 As Double, _
            ByVal y2 As Double _
        ) As Double
            Dim ax As Double, ay As Double
            Dim bx As Double, by As Double
            ax = x1 - px
            ay = y1 - py
            bx = x2 - px
            by = y2 - py
            Dim result As Double = ax * bx + ay * by
            DotProduct = result
        End Function
        ''' <summary>
        ''' Z component of the cross product of the same two vectors; its sign tells which way the
        ''' second vector turns from the first.
        ''' </summary>
        Public Function CrossProduct( _
            ByVal x1 As Double, _
            ByVal y1 As Double, _
            ByVal px As Double, _
            ByVal py As Double, _
            ByVal x2 As Double, _
            ByVal y2 As Double _
        ) As Double
            Dim ax As Double, ay As Double
            Dim bx As Double, by As Double
            ax = x1 - px
            ay = y1 - py
            bx = x2 - px
            by = y2 - py
            Dim result As Double = ax * by - ay * bx
            CrossProduct = result
        End Function
        ' == summary: checks if the given point is inside a polygon ==
        Private Function IsPointInPolygon(ByVal points() As Point, _
        ByVal pointX As Double, ByVal pointY As Double) As Boolean
            ' points - array of points
            ' pointX, pointY - coordinates of the point

            Dim last As Integer = points.Length - 1
            ' Winding test: the signed angles seen from the point across every edge add up to
            ' about ±2π when the point is inside and to about 0 outside.
            Dim total As Double
            ' Closing edge from the last point back to the first. It has zero length here, because
            ' _points already repeats the first point, so it adds 0.
            total = GetSignedAngle(CDbl(points(last).X), CDbl(points(last).Y), CDbl(pointX), CDbl(pointY), CDbl(points(0).X), CDbl(points(0).Y))
            Dim i As Integer
            For i = 0 To last - 1
                ' For all sides of the polygon find an angle between the ray and a side vector
                total = total + GetSignedAngle(CDbl(points(i).X), CDbl(points(i).Y), CDbl(pointX), CDbl(pointY), CDbl(points(i + 1).X), CDbl(points(i + 1).Y))
            Next
            ' Any total beyond the small tolerance counts as inside, whichever way the polygon is
            ' wound.
            IsPointInPolygon = (Math.Abs(total) > 0.000001) ' If an angle is not zero,
            ' the point is inside the polygon
        End Function
        ' == summary: Convert angle to primary cardinal angle. Return value in radians ==
        Private Function SnapAngle(ByVal angle As Double) As Double

            ' Normalize the angle to between 0 and 2 * PI to simplify conversion
            Do While angle < 0
                angle = angle + 2 * Math.PI
            Loop
            Do While angle >= 2 * Math.PI
                angle = angle - 2 * Math.PI
            Loop

            ' Rounds to the nearest multiple of 45°, with each bin spanning ±22.5°. Example: 100°
            ' lies between 67.5° and 112.5°, so it becomes 90°. Anything from 337.5° up wraps to
            ' 0.
            If angle < Math.PI / 4 * 0.5 Then
                angle = 0
            ElseIf angle < Math.PI / 4 * 1.5 Then
                angle = Math.PI / 4
            ElseIf angle < Math.PI / 4 * 2.5 Then
                angle = Math.PI / 2
            ElseIf angle < Math.PI / 4 * 3.5 Then
                angle = Math.PI / 4 * 3
            ElseIf angle < Math.PI / 4 * 4.5 Then
                angle = Math.PI
            ElseIf angle < Math.PI / 4 * 5.5 Then
                angle = Math.PI / 4 * 5
            ElseIf angle < Math.PI / 4 * 6.5 Then
                angle = Math.PI / 2 * 3
            ElseIf angle < Math.PI / 4 * 7.5 Then
                angle = Math.PI / 4 * 7
            Else
                angle = 0
            End If

            SnapAngle = angle

        End Function
        ' *****************************************************************************************
        ' * Function: Create the icon image from the given picture
        ' *****************************************************************************************
        Private Sub CreateIcon(ByVal source As Image)

            ' A temporary Graphics measures a decoded sample string in the control font; the icon
            ' is made wide enough for that text.
            Dim g As Graphics = CreateGraphics()

            Dim imageSize As Integer
            Dim textSize As SizeF = g.MeasureString(StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAAMAAwAA=="), Font)

            g.Dispose()
            ' The picture is a quarter of the smaller control side. Example: 400x300 gives 75, so
            ' the icon is 84 pixels tall and at least 79 wide.
            imageSize = CInt(Math.Min(Width, Height) / 4)

            Dim iconWidth As Integer = CInt(Math.Max(imageSize + 4, textSize.Width + 10))
            Dim iconHeight As Integer = imageSize + 4 + 5
            _icon = New Bitmap(iconWidth, iconHeight)

            ' Copy the image into the icon
            g = Graphics.FromImage(_icon)

            g.Clear(_transparentColor)
            ' The source is stretched into a square centred horizontally, 2 pixels below the top.
            g.DrawImage(source, New Rectangle(CInt((iconWidth - imageSize) / 2), 2, imageSize, imageSize), New Rectangle(0, 0, source.Width, source.Height), GraphicsUnit.Pixel)
            ' Finalize with the source image
            source.Dispose()
            g.DrawRectangle(_outlinePen, 0, 0, iconWidth - 1, iconHeight - 1)

            g.Dispose()
        End Sub

        ' This draws the background on the given graphics
        Private Sub DrawBackground(ByVal g As Graphics, ByVal skipUnit As Joint)

            ' A background image is tiled from the top-left corner in steps of its own size;
            ' without one, the area is cleared to white.
            If _background Is Nothing Then
                g.Clear(Color.White)
            Else
                Dim tileX As Integer
                For tileX = 0 To Width - 1 Step CInt(_background.Width)
                    Dim tileY As Integer
                    For tileY = 0 To Height - 1 Step CInt(_background.Height)
                        g.DrawImage(_background, tileX, tileY)
                    Next
                Next
            End If

            ' The icon sits in the top-right corner, 1 pixel in from the edges.
            If Not _icon Is Nothing Then
                g.DrawImage(_icon, Width - _icon.Width - 1, 1)
            End If

            If Not _joints Is Nothing Then
                ' Draw first from the bottom units, later from the upper ones
                Dim order As Integer
                ' Drawing from the last draw-order entry to the first leaves entry 0 on top,
                ' matching MouseDown's hit order.
                For order = _jointCount - 1 To 0 Step -1
                    ' Unit index
                    Dim unitIndex As Integer = _drawOrder(order)
                    ' Reference comparison; RedrawAll passes the active unit here so it can draw
                    ' it separately on top.
                    If _joints(unitIndex) Is skipUnit Then
                        ' Don't draw selected unit
                    Else
                        DrawJoint(g, _joints(unitIndex))
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Filled first, then outlined, so the outline stays visible over the fill.
        ''' </summary>
        Private Sub DrawJoint(ByVal g As Graphics, ByVal unit As Joint)
            If unit._index = _selectedIndex Or unit._index = _activeIndex Then
                g.FillPolygon(_selectedBrush, unit._points)
            Else
                g.FillPolygon(_fillBrush, unit._points)
            End If
            g.DrawPolygon(_outlinePen, unit._points)
        End Sub
        ' == summary: reset indexes of active units ==
        Public Sub ClearSelection()
            ' Only the indices and the shared page are reset. Nothing is redrawn here.
            _activeIndex = -1 : _selectedIndex = -1
            AppState.SelectedPage = -1
        End Sub

        ''' <summary>
        ''' Stops a pending hold-to-mirror flip from firing.
        ''' </summary>
        Public Function CancelTap() As Object
            TapTimer.Enabled = False

        End Function


    End Class




End Namespace
