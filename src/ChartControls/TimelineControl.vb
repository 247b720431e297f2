' A Windows Forms control that keeps dated integer levels in several tracks, along with a selected
' date window that steps by a week, month or quarter scale. Each track's entries stay sorted by
' date, so the earliest and latest dates come from each track's first and last entry. Each setter
' sets bInvalid and calls Invalidate, and OnPaint then rebuilds chartBuffer through UpdateBuffer
' only when the flag is set. On mouse down, four image buttons are hit-tested; a pressed one is
' highlighted and runs a scale or date action, and ClickOff clears the highlight on mouse up or
' after a 200 ms timer tick. SetTrackCount must run before any method that takes a track index,
' because it allocates trackList.
Namespace ChartControls
Partial Public Class TimelineControl
    Inherits Control

    Private Const ButtonCount As Integer = 4
    Private Const ButtonMargin As Integer = 2

    ' Drawing buffer
    ' --------------
    Private chartBuffer As Image
    ''' <summary>
    ''' DrawGrButtons draws through this object straight into the buffer, so it must exist before a
    ''' button press is handled.
    ''' </summary>
    Private chartGraphics As System.Drawing.Graphics
    ''' <summary>
    ''' Set True by every change that affects the picture. OnPaint rebuilds chartBuffer only while
    ''' this is set and otherwise reuses the cached image.
    ''' </summary>
    Private bInvalid As Boolean = True

    Private WithEvents ClickTimer As New Timer     ' clicking and holding cursor on buttons
    Private ChartBackColor As Color = Color.White
    Private ChartTextBrush As New SolidBrush(Color.Black)
    Private PressedButtonBrush As New SolidBrush(Color.Yellow)
    Private BackBrush As Brush
    Private BlackPen As New Pen(Color.Black)
    Private BackPen As New Pen(Color.Gray)
    Private HeaderFont As New Font(StringDecoder.TextCodec.DecodeBase64("QQByAGkAYQBsAA=="), 16.0F, FontStyle.Bold)
    Private AxisFont As New Font(StringDecoder.TextCodec.DecodeBase64("QQByAGkAYQBsAA=="), 10.0F, FontStyle.Regular)
    Private LegendFont As New Font(StringDecoder.TextCodec.DecodeBase64("QQByAGkAYQBsAA=="), 8.0F, FontStyle.Regular)
    Private LeftGrButtonImg As Image
    Private RightGrButtonImg As Image
    Private DayButtonImg As Image
    Private WeekButtonImg As Image
    ''' <summary>
    ''' Indexed 0 to 3 like ButtonAction; MouseDown hit-tests each rectangle and DrawGrButtons fills
    ''' and draws into it.
    ''' </summary>
    Private buttonRects(3) As Rectangle

    Private mcurrentButton As Integer = -1 ' -1 when no button is pressed
    Private trackCount As Integer = 0

    ' Collection of tracks
    ' --------------------
    Private trackList() As Track
    Private mdisabled As Boolean = False
    ''' <summary>
    ''' Date.MinValue means no selection; ClampSelectedDate resets to it, and the earliest and
    ''' latest date queries return it when no track has entries.
    ''' </summary>
    Private mcurrentDate As Date = Date.MinValue
    ''' <summary>
    ''' Recomputed by UpdateEndDate whenever the selected date or the scale changes;
    ''' SelectAnchorDate and ClampSelectedDate compare it with the data range.
    ''' </summary>
    Private mendDate As Date
    Private mscaleType As TimeScale = TimeScale.Month

    ''' <summary>
    ''' Entries holds TimeEntry objects in ascending date order with one entry per date, because
    ''' AddEntry inserts at the binary-search position; pens and brush are replaced when the style
    ''' changes.
    ''' </summary>
    Private Class Track
        Public LineWidth As Integer = 1
        Public GridSpacing As Integer = 0
        Public LineColor As Color = Color.Black
        Public LinePen As New Pen(Color.Black)
        Public LineBrush As Brush = New SolidBrush(Color.Black)
        Public GridColor As Color = Color.LightGray
        Public GridPen As New Pen(Color.LightGray)
        Public Entries As New Collections.ArrayList
    End Class

    ''' <summary>
    ''' CompareTo compares EntryDate only, including its time of day, so BinarySearch finds an entry
    ''' with the same date whatever its Value.
    ''' </summary>
    Private Class TimeEntry
        Implements IComparable

        Public EntryDate As Date
        Public Value As Integer

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim otherEntry As TimeEntry

            otherEntry = CType(obj, TimeEntry)
            Return EntryDate.CompareTo(otherEntry.EntryDate)
        End Function
    End Class

    ''' <summary>
    ''' The numeric values 0 to 2 are the bounds PreviousScale and NextScale step between.
    ''' </summary>
    Public Enum TimeScale
        Week = 0
        Month = 1
        Quarter = 2
    End Enum

    ''' <summary>
    ''' The values double as buttonRects indices and are compared directly with the hit-tested index
    ''' in MouseDown.
    ''' </summary>
    Private Enum ButtonAction
        Previous = 0
        [Next] = 1
        Scale = 2
        Reset = 3
    End Enum

    ''' <summary>
    ''' BackBrush is built from ChartBackColor and fills buttons that are not pressed.
    ''' </summary>
    Sub New()
        BackBrush = New SolidBrush(ChartBackColor)
    End Sub

    ''' <summary>
    ''' DrawGrButtons reads each image's Width and Height, so these must be set before any button is
    ''' redrawn.
    ''' </summary>
    Public Sub SetButtonImages(ByVal leftButton As Image, ByVal rightButton As Image, _
        ByVal dayButton As Image, ByVal weekButton As Image)

        Me.LeftGrButtonImg = leftButton
        Me.RightGrButtonImg = rightButton
        Me.DayButtonImg = dayButton
        Me.WeekButtonImg = weekButton

        bInvalid = True : Invalidate()
    End Sub

    Public Sub SetTrackCount(ByVal valuesCount As Integer)
        Me.trackCount = valuesCount

        ' A count of zero gives ReDim an upper bound of -1, which makes an empty array; any tracks
        ' and entries already held are discarded.
        ReDim Me.trackList(valuesCount - 1)
        For i As Integer = 0 To Me.trackCount - 1
            trackList(i) = New Track
        Next

        bInvalid = True : Invalidate()
    End Sub

    ''' <summary>
    ''' stack indexes trackList directly, so a value outside 0 to count-1 throws; the old pen and
    ''' brush are disposed before new ones replace them.
    ''' </summary>
    Public Sub SetTrackStyle(ByVal stack As Integer, ByVal color As Color, ByVal width As Integer)
        If width < 1 Then
            Throw New Exception(StringDecoder.TextCodec.DecodeBase64("aQBuAHYAYQBsAGkAZAAgAGcAcgBhAHAAaAAgAHQAaABpAGMAawBuAGUAcwBzAA=="))
        End If

        trackList(stack).LineColor = color
        trackList(stack).LinePen.Dispose()
        trackList(stack).LineBrush.Dispose()
        trackList(stack).LinePen = New Pen(color)
        trackList(stack).LineBrush = New SolidBrush(color)
        trackList(stack).LineWidth = width

        bInvalid = True : Invalidate()
    End Sub

    Public Sub SetGridStyle(ByVal stack As Integer, ByVal color As Color, ByVal spacing As Integer)
        ' Zero spacing is accepted; only negative values are rejected.
        If spacing < 0 Then
            Throw New Exception(StringDecoder.TextCodec.DecodeBase64("aQBuAHYAYQBsAGkAZAAgAGcAcgBhAHAAaAAgAHQAaABpAGMAawBuAGUAcwBzAA=="))
        End If

        trackList(stack).GridColor = color
        trackList(stack).GridPen.Dispose()
        trackList(stack).GridPen = New Pen(color)
        trackList(stack).GridSpacing = spacing

        bInvalid = True : Invalidate()
    End Sub

    ''' <summary>
    ''' Keeps the list sorted: with entries on days 1 and 10, a new day 5 gets BinarySearch result
    ''' -2, and Not -2 = 1 inserts it between them. On a matching date, only a higher level replaces
    ''' the stored one; an equal or lower level returns without a redraw.
    ''' </summary>
    Public Sub AddEntry(ByVal stack As Integer, ByVal dDate As Date, ByVal level As Integer)
        Dim newEntry As New TimeEntry
        Dim index As Integer
        Dim existingEntry As TimeEntry

        newEntry.EntryDate = dDate
        newEntry.Value = level

        ' A Nothing comparer makes ArrayList use TimeEntry.CompareTo.
        index = trackList(stack).Entries.BinarySearch(0, trackList(stack).Entries.Count, newEntry, Nothing)

        If index < 0 Then
            trackList(stack).Entries.Insert((Not index), newEntry)
        Else
            existingEntry = CType(trackList(stack).Entries(index), TimeEntry)
            If level > existingEntry.Value Then
                existingEntry.Value = level
            Else
                Exit Sub
            End If
        End If

        bInvalid = True : Invalidate()
    End Sub

    Public Sub LoadEntries(ByVal stack As Integer, ByVal dateAndLevel As String)
        Dim dateArray() As String
        Dim dateTime As Date
        Dim i As Integer
        Dim level As Integer

        dateArray = dateAndLevel.Split(","c)
        ' The upper bound plus one is the field count, and integer division by 4 drops a trailing
        ' partial group, so 9 fields give 2 entries; each group is day, month, year, level, and
        ' CInt or the Date constructor throws on text or values that don't form a date.
        For i = 0 To (dateArray.GetUpperBound(0) + 1) \ 4 - 1
            dateTime = New Date(CInt(dateArray(i * 4 + 2)), CInt(dateArray(i * 4 + 1)), CInt(dateArray((i * 4) + 0)))
            level = CInt(dateArray((i * 4) + 3))

            AddEntry(stack, dateTime, level)
        Next
    End Sub

    Public Sub ClearTrack(ByVal stack As Integer)
        trackList(stack).Entries.Clear()
        bInvalid = True : Invalidate()
    End Sub

    ''' <summary>
    ''' Only the first entry of each track is read because lists are sorted; MinValue also marks
    ''' "none found yet", so it is returned when every track is empty.
    ''' </summary>
    Public Function GetEarliestDate() As Date
        GetEarliestDate = Date.MinValue

        For i As Integer = 0 To trackCount - 1
            Dim existingEntry As TimeEntry

            If trackList(i).Entries.Count > 0 Then
                existingEntry = CType(trackList(i).Entries(0), TimeEntry)
                If GetEarliestDate.Equals(Date.MinValue) OrElse existingEntry.EntryDate < GetEarliestDate Then
                    GetEarliestDate = existingEntry.EntryDate
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Mirrors GetEarliestDate using each track's last entry.
    ''' </summary>
    Public Function GetLatestDate() As Date
        GetLatestDate = Date.MinValue

        For i As Integer = 0 To trackCount - 1
            Dim existingEntry As TimeEntry

            If trackList(i).Entries.Count > 0 Then
                existingEntry = CType(trackList(i).Entries(trackList(i).Entries.Count - 1), TimeEntry)
                If GetLatestDate.Equals(Date.MinValue) OrElse existingEntry.EntryDate > GetLatestDate Then
                    GetLatestDate = existingEntry.EntryDate
                End If
            End If
        Next
    End Function

    Public Function GetSelectedDate() As Date
        GetSelectedDate = mcurrentDate
    End Function

    Public Sub SetSelectedDate(ByVal value As Date)
        mcurrentDate = value

        ' mendDate must follow the new date before the repaint uses it.
        UpdateEndDate()

        bInvalid = True : Invalidate()
    End Sub

    Public Sub ShiftSelectedBack()

        ' Only the starting date is checked, so one step back can land before the earliest entry;
        ' with no entries the earliest date is MinValue and any later selection still steps.
        If mcurrentDate.CompareTo(GetEarliestDate()) <= 0 Then
            Return
        End If

        Dim newDate As Date = mcurrentDate

        Select Case (mscaleType)
            Case TimeScale.Week
                newDate = newDate.AddDays(-7)

            Case TimeScale.Month
                ' AddMonths keeps the day where possible and otherwise uses the last day of the
                ' target month.
                newDate = newDate.AddMonths(-1)

            Case TimeScale.Quarter
                newDate = newDate.AddMonths(-3)
        End Select

        SetSelectedDate(newDate)
    End Sub

    Public Sub SelectAnchorDate()
        ' With no entries GetLatestDate is MinValue, so any later mendDate leaves the selection
        ' unchanged.
        If mendDate.CompareTo(GetLatestDate()) > 0 Then
            Return
        End If

        SetSelectedDate(mendDate)
    End Sub

    Public Function GetScale() As TimeScale
        Return Me.mscaleType
    End Function

    Public Sub SetScale(ByVal value As TimeScale)
        mscaleType = value

        UpdateEndDate()

        bInvalid = True : Invalidate()
    End Sub

    Public Sub PreviousScale()
        ' Bounds of 0 and 2 keep the value inside TimeScale; at either end the call does nothing.
        If CInt(mscaleType) > 0 Then
            SetScale(CType(CInt(mscaleType) - 1, TimeScale))
        End If
    End Sub

    Public Sub NextScale()
        If CInt(mscaleType) < 2 Then
            SetScale(CType(CInt(mscaleType) + 1, TimeScale))
        End If
    End Sub

    Public Sub ClampSelectedDate()
        If Not mcurrentDate.Equals(Date.MinValue) Then
            ' Clears the selection when the window ends on or before the earliest entry, or when
            ' the selection starts after the latest one.
            If (mendDate.CompareTo(GetEarliestDate()) <= 0) OrElse (mcurrentDate.CompareTo(GetLatestDate()) > 0) Then
                SetSelectedDate(Date.MinValue)
            End If
        End If
    End Sub

    Public Sub SetDisabled(ByVal value As Boolean)
        mdisabled = value
        bInvalid = True : Invalidate()
    End Sub

    ' OnPaintBackground override for the Control. 
    '
    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
        ' Skipping the background erase avoids flicker, because OnPaint covers the control with
        ' the cached image.
        Return
    End Sub

    ' OnPaint override for the Control. 
    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        ' The buffer is rebuilt when the flag is set or when no buffer exists yet, such as on the
        ' first paint.
        If bInvalid Or (chartBuffer Is Nothing) Then
            UpdateBuffer()
        End If
        pe.Graphics.DrawImage(chartBuffer, 0, 0)
    End Sub

    Private Sub TimelineControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' new size -> new drawing
        bInvalid = True : Invalidate()
    End Sub


    Private Sub TimelineControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Dim pressedButton As Integer = -1

        'Find out which button was hit, if any
        Dim j As Integer = 0
        Do
            ' If rectangles overlap, the highest matching index wins; a click outside every button
            ' returns below without any action.
            If buttonRects(j).Contains(e.X, e.Y) Then
                pressedButton = j
            End If
            j += 1
        Loop Until j > 3
        If pressedButton < 0 Then Return

        ' to stop clicking and holding events, we start a timer
        ' when a singe click occurs
        ClickOff()
        ' After 200 ms the Tick handler calls ClickOff, so the highlight clears even if the mouse
        ' is still held.
        ClickTimer.Interval = 200
        ClickTimer.Enabled = True

        ' set index so drawing routine shows pressed-in button
        ' and redraw
        mcurrentButton = pressedButton
        ' Draws the highlight into the existing buffer without a full rebuild, and Refresh paints
        ' it synchronously before the action below changes state.
        DrawGrButtonImg()
        Invalidate() : Refresh() ' cashing so we should refresh

        ' Each action first plays JumpSound when the program's sound option equals the decoded
        ' flag value; button 2 steps the selection back and button 3 moves it to the anchor date.
        Select Case pressedButton

            Case ButtonAction.Previous
                If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.DecodeBase64("MQA=") Then
                    Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.JumpSound)
                End If
                PreviousScale()
                ' A scale change alters the window length, so the selection is checked against the
                ' data range again.
                ClampSelectedDate()

            Case ButtonAction.Next
                If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.DecodeBase64("MQA=") Then
                    Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.JumpSound)
                End If
                NextScale()
                ClampSelectedDate()

            Case ButtonAction.Scale
                If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.DecodeBase64("MQA=") Then
                    Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.JumpSound)
                End If
                ShiftSelectedBack()

            Case ButtonAction.Reset
                If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.DecodeBase64("MQA=") Then
                    Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.JumpSound)
                End If
                SelectAnchorDate()

        End Select
    End Sub

    Private Sub TimelineControl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ClickOff()
    End Sub

    Private Sub ClickTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClickTimer.Tick
        ClickOff()
    End Sub

    ''' <summary>
    ''' Index 2 gets WeekButtonImg and index 3 gets DayButtonImg.
    ''' </summary>
    Private Sub DrawGrButtonImg()
        DrawGrButtons(0, LeftGrButtonImg)
        DrawGrButtons(1, RightGrButtonImg)
        DrawGrButtons(2, WeekButtonImg)
        DrawGrButtons(3, DayButtonImg)
    End Sub

    Private Sub DrawGrButtons(ByVal btnIndex As Integer, ByVal img As Image)
        Dim buttonBounds As Rectangle = buttonRects(btnIndex)
        If mcurrentButton = btnIndex Then
            chartGraphics.FillRectangle(PressedButtonBrush, buttonBounds)

            chartGraphics.DrawRectangle(BlackPen, buttonBounds)
        Else
            chartGraphics.FillRectangle(BackBrush, buttonBounds)
        End If

        ' Drawn at the image's native size, 2 pixels inside the button's top-left corner, through
        ' the shared DimAttributes.
        chartGraphics.DrawImage(img, New Rectangle(buttonBounds.X + 2, buttonBounds.Y + 2, img.Width, img.Height), _
        0, 0, img.Width, img.Height, GraphicsUnit.Pixel, Imaging.AppState.DimAttributes)
    End Sub

    Private Function getXRangeText(ByVal dDate As Date) As String
        ' Day, month and year are concatenated as plain integers with no zero padding, joined by a
        ' decoded separator.
        Return dDate.Day & StringDecoder.TextCodec.DecodeBase64("LwA=") & dDate.Month & StringDecoder.TextCodec.DecodeBase64("LwA=") & dDate.Year
    End Function

    ''' <summary>
    ''' Runs on mouse up, on timer tick and before each new press; it returns early when nothing is
    ''' pressed, so ordinary mouse-ups don't force a rebuild.
    ''' </summary>
    Private Sub ClickOff()
        On Error Resume Next
        ClickTimer.Enabled = False
        If mcurrentButton < 0 Then Exit Sub
        mcurrentButton = -1
        bInvalid = True : Invalidate()
    End Sub
End Class
End Namespace
