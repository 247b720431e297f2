Namespace ChartControls
Partial Public Class TimelineControl
    Inherits Control

    ''' <summary>
    ''' The first day shown: the selected date, or the earliest entry (today with none) while nothing
    ''' is selected.
    ''' </summary>
    Private Function PeriodStart() As Date
        If Not mcurrentDate.Equals(Date.MinValue) Then Return mcurrentDate
        If GetEarliestDate().Equals(Date.MinValue) Then Return Date.Today
        Return GetEarliestDate()
    End Function

    ''' <summary>
    ''' Sets the end of the shown period: a week, a month or a quarter after its start.
    ''' </summary>
    Private Sub UpdateEndDate()
        Select Case mscaleType
            Case TimeScale.Week
                mendDate = PeriodStart().AddDays(7)
            Case TimeScale.Month
                mendDate = PeriodStart().AddMonths(1)
            Case TimeScale.Quarter
                mendDate = PeriodStart().AddMonths(3)
        End Select
    End Sub

    ''' <summary>
    ''' Draws the chart into its buffer: the title, the axes with their date and value labels, each
    ''' track's grid and its entries in the shown period, and the four buttons along the bottom.
    ''' </summary>
    Private Sub UpdateBuffer()
        chartBuffer = New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
        chartGraphics = System.Drawing.Graphics.FromImage(chartBuffer)
        chartGraphics.Clear(ChartBackColor)
        UpdateEndDate()

        Dim size As Integer = Math.Max(16, Height \ 10)
        For i As Integer = 0 To ButtonCount - 1
            buttonRects(i) = New Rectangle(ButtonMargin + i * (size + ButtonMargin), Height - size - ButtonMargin, size, size)
        Next
        Dim plot As New Rectangle(30, 28, Math.Max(1, Width - 40), Math.Max(1, Height - size - 2 * ButtonMargin - 48))
        chartGraphics.DrawString(Text, HeaderFont, ChartTextBrush, 2, 2)

        Dim start As Date = PeriodStart()
        Dim days As Double = (mendDate - start).TotalDays
        Dim top As Integer = 1
        For stack As Integer = 0 To trackCount - 1
            For Each entry As TimeEntry In trackList(stack).Entries
                top = Math.Max(top, entry.Value)
            Next
        Next
        For stack As Integer = 0 To trackCount - 1
            Dim track As Track = trackList(stack)
            If track.GridSpacing > 0 Then
                For value As Integer = track.GridSpacing To top Step track.GridSpacing
                    Dim gridY As Single = CSng(plot.Bottom - value / top * plot.Height)
                    chartGraphics.DrawLine(track.GridPen, plot.Left, gridY, plot.Right, gridY)
                Next
            End If
            Dim linePen As New Pen(track.LineColor, track.LineWidth)
            Dim last As PointF = PointF.Empty
            For Each entry As TimeEntry In track.Entries
                If entry.EntryDate < start Or entry.EntryDate > mendDate Then Continue For
                Dim point As New PointF(CSng(plot.Left + (entry.EntryDate - start).TotalDays / days * plot.Width), CSng(plot.Bottom - entry.Value / top * plot.Height))
                If Not last.IsEmpty Then chartGraphics.DrawLine(linePen, last, point)
                chartGraphics.FillEllipse(track.LineBrush, point.X - 3, point.Y - 3, 6, 6)
                last = point
            Next
        Next

        chartGraphics.DrawLine(BlackPen, plot.Left, plot.Top, plot.Left, plot.Bottom)
        chartGraphics.DrawLine(BlackPen, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
        chartGraphics.DrawString(CStr(top), AxisFont, ChartTextBrush, 2, plot.Top)
        chartGraphics.DrawString("0", AxisFont, ChartTextBrush, 2, plot.Bottom - 12)
        chartGraphics.DrawString(getXRangeText(start), AxisFont, ChartTextBrush, plot.Left, plot.Bottom + 2)
        Dim endText As String = getXRangeText(mendDate)
        chartGraphics.DrawString(endText, AxisFont, ChartTextBrush, plot.Right - chartGraphics.MeasureString(endText, AxisFont).Width, plot.Bottom + 2)

        If mdisabled Then chartGraphics.FillRectangle(New SolidBrush(Color.FromArgb(128, BackPen.Color)), ClientRectangle)
        DrawGrButtonImg()
        For i As Integer = 0 To ButtonCount - 1
            chartGraphics.DrawRectangle(BlackPen, buttonRects(i))
        Next
        bInvalid = False
    End Sub

End Class
End Namespace
