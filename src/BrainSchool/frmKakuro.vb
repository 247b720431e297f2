' Draws the pencil marks of one puzzle cell. Each of the digits 1 to 9 that is flagged in m_Notes
' is copied as a small glyph from a single-row image onto m_Graphics, arranged in a 3x3 grid
' inside the cell. m_Graphics, m_NotesGraphics, m_Notes, m_Staffhight and m_Orientation must all
' be set before DrawNote is called, because the method only reads them. The two flags in
' m_Orientation choose one of three glyph sizes.
Namespace BrainSchool
Partial Public Class frmKakuro
    Inherits GameForm(Of frmKakuro)

    ''' <summary>
    ''' Passed to every DrawImage call, so each glyph is drawn through these attributes rather than
    ''' copied raw.
    ''' </summary>
    Private ClearAttributes As System.Drawing.Imaging.ImageAttributes
    ''' <summary>
    ''' Holds the nine digit glyphs side by side in one row at source y 0. Digit n starts at (n - 1)
    ''' times the stride, where the stride is the glyph size plus one pixel of spacing.
    ''' </summary>
    Private m_NotesGraphics As Image
    ''' <summary>
    ''' Indexed as (column, row, digit) with digit 1 to 9. Only a stored value of exactly 1 draws
    ''' the digit; any other value leaves it blank.
    ''' </summary>
    Private m_Notes(,,) As Byte
    ''' <summary>
    ''' Pixel origin of the cell being drawn. DrawNote overwrites these on every call.
    ''' </summary>
    Private m_PictureBoxX, m_PictureBoxY As Integer
    Private m_Graphics As Graphics
    Private m_Brush As SolidBrush
    ''' <summary>
    ''' Cell edge length in pixels, used for both axes, so cells are square.
    ''' </summary>
    Private m_Staffhight As Integer
    Private m_Orientation As Orient

    ''' <summary>
    ''' x and y are 1-based cell coordinates. The method draws only the flagged glyphs and does not
    ''' clear the cell first, so any earlier marks stay until the caller repaints the cell.
    ''' </summary>
    Private Sub DrawNote(ByVal x, ByVal y)
        Dim d1 As Rectangle
        Dim d2 As Rectangle
        Dim d3 As Rectangle
        Dim d4 As Rectangle
        Dim d5 As Rectangle
        Dim d7 As Rectangle
        Dim d8 As Rectangle
        Dim d9 As Rectangle
        Dim d6 As Rectangle
        ' For example, x = 3, y = 2 and m_Staffhight = 30 give an origin of (60, 30).
        m_PictureBoxX = (x - 1) * m_Staffhight
        m_PictureBoxY = (y - 1) * m_Staffhight
        m_Brush.Color = Color.Black
        ' Both QVGA layouts start the grid at an inset of 2 pixels. The default layout starts it
        ' at 8 pixels.
        If m_Orientation.QVGA = True Then
            If m_Orientation.Square = True Then
                ' Square QVGA uses 5-pixel glyphs. Grid columns sit at 2, 8 and 14 (a step of 6),
                ' and the source strip also advances by 6 per digit.
                If m_Notes(x, y, 1) = 1 Then d1 = New Rectangle(m_PictureBoxX + 2, m_PictureBoxY + 2, 5, 5) : m_Graphics.DrawImage(m_NotesGraphics, d1, 0, 0, 5, 5, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 2) = 1 Then d2 = New Rectangle(m_PictureBoxX + 8, m_PictureBoxY + 2, 5, 5) : m_Graphics.DrawImage(m_NotesGraphics, d2, 6, 0, 5, 5, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 3) = 1 Then d3 = New Rectangle(m_PictureBoxX + 14, m_PictureBoxY + 2, 5, 5) : m_Graphics.DrawImage(m_NotesGraphics, d3, 12, 0, 5, 5, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 4) = 1 Then d4 = New Rectangle(m_PictureBoxX + 2, m_PictureBoxY + 8, 5, 5) : m_Graphics.DrawImage(m_NotesGraphics, d4, 18, 0, 5, 5, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 5) = 1 Then d5 = New Rectangle(m_PictureBoxX + 8, m_PictureBoxY + 8, 5, 5) : m_Graphics.DrawImage(m_NotesGraphics, d5, 24, 0, 5, 5, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 6) = 1 Then d7 = New Rectangle(m_PictureBoxX + 14, m_PictureBoxY + 8, 5, 5) : m_Graphics.DrawImage(m_NotesGraphics, d7, 30, 0, 5, 5, GraphicsUnit.Pixel, ClearAttributes)
                ' Digits 7 to 9 form the bottom row, digits 4 to 6 the middle row and digits 1 to
                ' 3 the top row.
                If m_Notes(x, y, 7) = 1 Then d8 = New Rectangle(m_PictureBoxX + 2, m_PictureBoxY + 14, 5, 5) : m_Graphics.DrawImage(m_NotesGraphics, d8, 36, 0, 5, 5, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 8) = 1 Then d9 = New Rectangle(m_PictureBoxX + 8, m_PictureBoxY + 14, 5, 5) : m_Graphics.DrawImage(m_NotesGraphics, d9, 42, 0, 5, 5, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 9) = 1 Then d6 = New Rectangle(m_PictureBoxX + 14, m_PictureBoxY + 14, 5, 5) : m_Graphics.DrawImage(m_NotesGraphics, d6, 48, 0, 5, 5, GraphicsUnit.Pixel, ClearAttributes)
            Else
                ' Non-square QVGA uses 7-pixel glyphs. The grid steps by 8 and so does the source
                ' strip, so digit 9 is read from source x 64.
                If m_Notes(x, y, 1) = 1 Then d1 = New Rectangle(m_PictureBoxX + 2, m_PictureBoxY + 2, 7, 7) : m_Graphics.DrawImage(m_NotesGraphics, d1, 0, 0, 7, 7, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 2) = 1 Then d2 = New Rectangle(m_PictureBoxX + 10, m_PictureBoxY + 2, 7, 7) : m_Graphics.DrawImage(m_NotesGraphics, d2, 8, 0, 7, 7, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 3) = 1 Then d3 = New Rectangle(m_PictureBoxX + 18, m_PictureBoxY + 2, 7, 7) : m_Graphics.DrawImage(m_NotesGraphics, d3, 16, 0, 7, 7, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 4) = 1 Then d4 = New Rectangle(m_PictureBoxX + 2, m_PictureBoxY + 10, 7, 7) : m_Graphics.DrawImage(m_NotesGraphics, d4, 24, 0, 7, 7, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 5) = 1 Then d5 = New Rectangle(m_PictureBoxX + 10, m_PictureBoxY + 10, 7, 7) : m_Graphics.DrawImage(m_NotesGraphics, d5, 32, 0, 7, 7, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 6) = 1 Then d7 = New Rectangle(m_PictureBoxX + 18, m_PictureBoxY + 10, 7, 7) : m_Graphics.DrawImage(m_NotesGraphics, d7, 40, 0, 7, 7, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 7) = 1 Then d8 = New Rectangle(m_PictureBoxX + 2, m_PictureBoxY + 18, 7, 7) : m_Graphics.DrawImage(m_NotesGraphics, d8, 48, 0, 7, 7, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 8) = 1 Then d9 = New Rectangle(m_PictureBoxX + 10, m_PictureBoxY + 18, 7, 7) : m_Graphics.DrawImage(m_NotesGraphics, d9, 56, 0, 7, 7, GraphicsUnit.Pixel, ClearAttributes)
                If m_Notes(x, y, 9) = 1 Then d6 = New Rectangle(m_PictureBoxX + 18, m_PictureBoxY + 18, 7, 7) : m_Graphics.DrawImage(m_NotesGraphics, d6, 64, 0, 7, 7, GraphicsUnit.Pixel, ClearAttributes)
            End If
        Else
            ' The default layout uses 12-pixel glyphs at grid offsets 8, 24 and 40 (a step of 16),
            ' read from a 13-pixel source stride. With the origin (60, 30) from the example, digit
            ' 5 lands at (84, 54) and is read from source x 52.
            If m_Notes(x, y, 1) = 1 Then d1 = New Rectangle(m_PictureBoxX + 8, m_PictureBoxY + 8, 12, 12) : m_Graphics.DrawImage(m_NotesGraphics, d1, 0, 0, 12, 12, GraphicsUnit.Pixel, ClearAttributes)
            If m_Notes(x, y, 2) = 1 Then d2 = New Rectangle(m_PictureBoxX + 24, m_PictureBoxY + 8, 12, 12) : m_Graphics.DrawImage(m_NotesGraphics, d2, 13, 0, 12, 12, GraphicsUnit.Pixel, ClearAttributes)
            If m_Notes(x, y, 3) = 1 Then d3 = New Rectangle(m_PictureBoxX + 40, m_PictureBoxY + 8, 12, 12) : m_Graphics.DrawImage(m_NotesGraphics, d3, 26, 0, 12, 12, GraphicsUnit.Pixel, ClearAttributes)
            If m_Notes(x, y, 4) = 1 Then d4 = New Rectangle(m_PictureBoxX + 8, m_PictureBoxY + 24, 12, 12) : m_Graphics.DrawImage(m_NotesGraphics, d4, 39, 0, 12, 12, GraphicsUnit.Pixel, ClearAttributes)
            If m_Notes(x, y, 5) = 1 Then d5 = New Rectangle(m_PictureBoxX + 24, m_PictureBoxY + 24, 12, 12) : m_Graphics.DrawImage(m_NotesGraphics, d5, 52, 0, 12, 12, GraphicsUnit.Pixel, ClearAttributes)
            If m_Notes(x, y, 6) = 1 Then d7 = New Rectangle(m_PictureBoxX + 40, m_PictureBoxY + 24, 12, 12) : m_Graphics.DrawImage(m_NotesGraphics, d7, 65, 0, 12, 12, GraphicsUnit.Pixel, ClearAttributes)
            If m_Notes(x, y, 7) = 1 Then d8 = New Rectangle(m_PictureBoxX + 8, m_PictureBoxY + 40, 12, 12) : m_Graphics.DrawImage(m_NotesGraphics, d8, 78, 0, 12, 12, GraphicsUnit.Pixel, ClearAttributes)
            If m_Notes(x, y, 8) = 1 Then d9 = New Rectangle(m_PictureBoxX + 24, m_PictureBoxY + 40, 12, 12) : m_Graphics.DrawImage(m_NotesGraphics, d9, 91, 0, 12, 12, GraphicsUnit.Pixel, ClearAttributes)
            If m_Notes(x, y, 9) = 1 Then d6 = New Rectangle(m_PictureBoxX + 40, m_PictureBoxY + 40, 12, 12) : m_Graphics.DrawImage(m_NotesGraphics, d6, 104, 0, 12, 12, GraphicsUnit.Pixel, ClearAttributes)
        End If
    End Sub

End Class
End Namespace
