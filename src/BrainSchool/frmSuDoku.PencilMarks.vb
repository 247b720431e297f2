' Draws the pencil marks of one Sudoku cell by copying small glyphs from one strip image onto a
' drawing surface. DrawPencilMarks turns a 1-based column and row into the cell's pixel origin.
' Then, for each of the nine digits whose flag in pencilMarks equals 1, it copies that digit's
' slice of markImage into a 3 by 3 grid inside the cell. The fields gfx, markImage,
' transparentKey, cellSize and pencilMarks must all be set before any call, and orientation
' chooses one of three glyph sizes.
Imports System.Drawing.Imaging
Namespace BrainSchool
Partial Public Class frmSuDoku
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed as the ImageAttributes of every glyph copy, so all marks are drawn with the same
    ''' attributes.
    ''' </summary>
    Private transparentKey As ImageAttributes
    ''' <summary>
    ''' For digit d, the glyph sits at x = (d - 1) times a stride, with y = 0. The stride is 6, 8 or
    ''' 13 pixels and the glyph width is 5, 7 or 12, depending on the layout.
    ''' </summary>
    Private markImage As System.Drawing.Image
    ''' <summary>
    ''' Indexed (column, row, digit) from 1, so each dimension needs an upper bound of at least 9.
    ''' Only a value of exactly 1 draws a mark; any other value leaves that digit blank.
    ''' </summary>
    Private pencilMarks(,,) As Byte
    ''' <summary>
    ''' Overwritten by every DrawPencilMarks call, so it holds the origin of the last cell drawn.
    ''' </summary>
    Private cellLeft As Integer
    Private cellTop As Integer
    Private gfx As Graphics
    Private brush As SolidBrush
    ''' <summary>
    ''' Pixel distance between the origins of neighbouring cells, before BoxGapOffset is added.
    ''' </summary>
    Private cellSize As Integer

    ''' <summary>
    ''' col and row are untyped parameters, so they arrive as Object and are converted with CInt for
    ''' the array index and for BoxGapOffset.
    ''' </summary>
    Private Sub DrawPencilMarks(ByVal col, ByVal row)
        ' For example, col 3 with cellSize 30 gives 60 before BoxGapOffset(3) is added.
        cellLeft = ((col - 1) * cellSize) + BoxGapOffset(CInt(col))
        ' Uses the same formula as the column, so row 1 starts at 0 plus BoxGapOffset(1).
        cellTop = ((row - 1) * cellSize) + BoxGapOffset(CInt(row))
        brush.Color = Color.Black

        ' Three layouts follow: QVGA square, QVGA non-square, and every other orientation.
        If orientation.QVGA Then
            If orientation.Square Then
                ' Digit d goes to grid column (d - 1) Mod 3 and grid row (d - 1) \ 3, on a 6-pixel
                ' pitch from an inset of 2. For digit 5 that is cellLeft + 8, cellTop + 8, with
                ' the source slice at x = 24.
                If pencilMarks(CInt(col), CInt(row), 1) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 2, cellTop + 2, 5, 5), 0, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 2) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 8, cellTop + 2, 5, 5), 6, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 3) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 14, cellTop + 2, 5, 5), 12, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 4) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 2, cellTop + 8, 5, 5), 18, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 5) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 8, cellTop + 8, 5, 5), 24, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 6) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 14, cellTop + 8, 5, 5), 30, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 7) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 2, cellTop + 14, 5, 5), 36, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 8) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 8, cellTop + 14, 5, 5), 42, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 9) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 14, cellTop + 14, 5, 5), 48, 0, 5, 5, GraphicsUnit.Pixel, transparentKey)
            Else
                ' Same grid with 7-pixel glyphs on an 8-pixel pitch, so digit 9 lands at cellLeft
                ' + 18, cellTop + 18 and reads source x = 64.
                If pencilMarks(CInt(col), CInt(row), 1) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 2, cellTop + 2, 7, 7), 0, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 2) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 10, cellTop + 2, 7, 7), 8, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 3) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 18, cellTop + 2, 7, 7), 16, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 4) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 2, cellTop + 10, 7, 7), 24, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 5) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 10, cellTop + 10, 7, 7), 32, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 6) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 18, cellTop + 10, 7, 7), 40, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 7) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 2, cellTop + 18, 7, 7), 48, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 8) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 10, cellTop + 18, 7, 7), 56, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
                If pencilMarks(CInt(col), CInt(row), 9) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 18, cellTop + 18, 7, 7), 64, 0, 7, 7, GraphicsUnit.Pixel, transparentKey)
            End If
        Else
            ' 12-pixel glyphs on a 16-pixel pitch from an inset of 8. Digit 6 lands at cellLeft +
            ' 40, cellTop + 24 and reads source x = 65, which is 5 times 13.
            If pencilMarks(CInt(col), CInt(row), 1) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 8, cellTop + 8, 12, 12), 0, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            If pencilMarks(CInt(col), CInt(row), 2) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 24, cellTop + 8, 12, 12), 13, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            If pencilMarks(CInt(col), CInt(row), 3) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 40, cellTop + 8, 12, 12), 26, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            If pencilMarks(CInt(col), CInt(row), 4) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 8, cellTop + 24, 12, 12), 39, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            If pencilMarks(CInt(col), CInt(row), 5) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 24, cellTop + 24, 12, 12), 52, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            If pencilMarks(CInt(col), CInt(row), 6) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 40, cellTop + 24, 12, 12), 65, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            If pencilMarks(CInt(col), CInt(row), 7) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 8, cellTop + 40, 12, 12), 78, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            If pencilMarks(CInt(col), CInt(row), 8) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 24, cellTop + 40, 12, 12), 91, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
            If pencilMarks(CInt(col), CInt(row), 9) = 1 Then gfx.DrawImage(markImage, New Rectangle(cellLeft + 40, cellTop + 40, 12, 12), 104, 0, 12, 12, GraphicsUnit.Pixel, transparentKey)
        End If
    End Sub
End Class
End Namespace
