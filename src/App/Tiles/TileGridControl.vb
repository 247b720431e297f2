' Draws a two-row, six-column keypad from two whole-grid images, one normal and one pressed, and
' reports each press as a one-character key. A mouse press maps the pointer to a cell, marks it
' selected, redraws only that cell from the pressed image and raises TileClicked. Mouse-up or a
' 200 ms timer, whichever comes first, clears the selection and redraws the cell normally. The
' selected row and column are shared by the mouse handlers, the timer and the drawing code, which
' chooses each cell's image from them. SetTileBitmaps must run before the first paint or press,
' since drawing reads both images.
Imports System.Drawing.Imaging

Namespace App.Tiles
''' <summary>
''' A pressed tile's key: a digit, "C" or "E".
''' </summary>
Friend Delegate Sub TileClickHandler(ByVal key As String)

Partial Public Class TileGridControl : Inherits Control

    Private Const ColumnCount As Integer = 6
    Private Const RowCount As Integer = 2
    Private Const TileCount As Integer = 12
    ''' <summary>
    ''' Means no tile is selected; as a mask, -1 has every bit set, so OnPaint passes it to draw all
    ''' cells.
    ''' </summary>
    Private Const NoTile As Integer = -1
    
    ''' <summary>
    ''' Indexed by row * ColumnCount + column, so row 0 reads 1 to 5 then C, and row 1 reads 6 to 9,
    ''' 0, then E.
    ''' </summary>
    Private Const TileKeys As String = "12345C67890E"
    
    
    
    ''' <summary>
    ''' Each image holds the whole grid, and a cell is copied from the same rectangle it is drawn
    ''' to.
    ''' </summary>
    Private normalBitmap As Bitmap
    Private pressedBitmap As Bitmap
    
    
    
    Friend Event TileClicked As TileClickHandler
    
    
    
    Private bufferImage As Image
    Private maskImage As Image
    Private overlayImage As Image
    
    
    
    ''' <summary>
    ''' Hit-test cell size, recomputed from the control size on every resize.
    ''' </summary>
    Private tileWidth As Integer
    Private tileHeight As Integer
    ''' <summary>
    ''' Both are NoTile, or together they name the held cell that is drawn from the pressed image.
    ''' </summary>
    Private selectedColumn As Integer = NoTile
    Private selectedRow As Integer = NoTile
    
    Private labelFont As Font
    Private textBrush As Brush = New SolidBrush(Color.Black)
    Private transparencyAttributes As ImageAttributes = New ImageAttributes()
    ''' <summary>
    ''' Releases a held tile 200 ms after the press if no mouse-up has come first.
    ''' </summary>
    Private WithEvents ClickTimer As Timer = New Timer()
    
    
    Sub New()
        ' Magenta pixels in the tile images are drawn transparent.
        transparencyAttributes.SetColorKey(Color.Magenta , Color.Magenta)
    End Sub
    
    
    
    Public Sub SetOverlayImage(ByVal image As Image)
        overlayImage = image
        Invalidate()
    End Sub
    
    
    
    Public Sub SetTileBitmaps(ByVal normal As Image , ByVal pressed As Image)
        ' CType throws InvalidCastException if either image is not a Bitmap.
        normalBitmap = CType(normal, Bitmap)
        pressedBitmap = CType(pressed, Bitmap)
        Invalidate()
    End Sub
    
        
    
    
    Public Function ComputeTileWidth(ByVal first As Integer , ByVal second As Integer) As Integer
        ' The two arguments do not affect the result.
        Return (If(Global.Imaging.AppState.ScreenLayout.LargeScreen, 152 , 76))
    End Function
    
    
    ''' <summary>
    ''' Left empty so no background is erased before painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
    End Sub
    
    
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        DrawTiles(e.Graphics , NoTile)
    End Sub
    
    
    Protected Overrides Sub OnResize ( ByVal e As EventArgs )
        MyBase.OnResize(e)
        RecalculateLayout()
    End Sub
    
    
    Private Sub HandleMouseDown(ByVal sender As Object , ByVal e As MouseEventArgs) Handles MyBase.MouseDown
        ' With 80x74 cells, a press at X=170, Y=100 gives column 2, row 1, index 8, key "8".
        Dim row As Integer = e.Y \ tileHeight
        Dim column As Integer = e.X \ tileWidth
        
        If row >= RowCount Or column >= ColumnCount Then Exit Sub
        ' A repeated press on the held tile neither restarts the timer nor raises the event again.
        If row = selectedRow And column = selectedColumn Then Exit Sub
        
        ' Redraws the previous tile normally before the selection moves.
        ReleaseTile()
        
        ' Set before drawing so DrawTiles picks the pressed image for this cell.
        selectedColumn = column
        selectedRow = row
        
        Dim g As Graphics = CreateGraphics()
        DrawTile(g , column , row)
        g.Dispose()
        
        ClickTimer.Interval = 200
        ClickTimer.Enabled = True
        
        RaiseEvent TileClicked(TileKeys.Substring((row * ColumnCount) + column , 1))
    End Sub
    
    
    
    Private Sub HandleMouseUp(ByVal sender As Object , ByVal e As MouseEventArgs) Handles MyBase.MouseUp
        ReleaseTile()
    End Sub
    
    
    Private Sub ClickTimer_Tick(ByVal sender As Object , ByVal e As EventArgs) Handles ClickTimer.Tick
        ReleaseTile()
    End Sub
    
    
    Private Sub RecalculateLayout()
        If bufferImage IsNot Nothing Then bufferImage.Dispose()
        If maskImage IsNot Nothing Then maskImage.Dispose()
        If labelFont IsNot Nothing Then labelFont.Dispose()
        
        tileWidth = Width \ ColumnCount
        tileHeight = Height \ RowCount
        
        Invalidate()
    End Sub
    
        
    Private Sub DrawTile(ByVal g As Graphics , ByVal column As Integer , ByVal row As Integer)
        ' Sets only this cell's bit; for example column 2, row 1 gives 2^8 = 256.
        DrawTiles(g , 2 ^ ((row * ColumnCount) + column))
    End Sub
    
    
    Private Sub DrawTiles(ByVal g As Graphics , ByVal mask As Integer)
        Dim cellHeight As Integer
        Dim cellWidth As Integer
        
        ' If neither layout flag is set, both sizes stay 0 and the cells have no area.
        If Global.Imaging.AppState.ScreenLayout.SmallScreen Then
            cellWidth = 40
            cellHeight = 37
        End If
        If Global.Imaging.AppState.ScreenLayout.LargeScreen Then
            cellWidth = 80
            cellHeight = 74
        End If
        
        Dim column As Integer
        Dim row As Integer
        
        For column = 0 To ColumnCount - 1
            For row = 0 To RowCount - 1
                ' Skips cells whose bit is clear in the mask.
                If (mask And (2 ^ ((row * ColumnCount) + column))) <> 0 Then
                    If column = selectedColumn And row = selectedRow Then
                        g.DrawImage(pressedBitmap , new Rectangle(column * cellWidth , row * cellHeight , cellWidth , cellHeight) , column * cellWidth , row * cellHeight , cellWidth , cellHeight , GraphicsUnit.Pixel , transparencyAttributes)
                    Else
                        g.DrawImage(normalBitmap , new Rectangle(column * cellWidth , row * cellHeight , cellWidth , cellHeight) , column * cellWidth , row * cellHeight , cellWidth , cellHeight , GraphicsUnit.Pixel , transparencyAttributes)
                    End If
                End If
            Next
        Next
    End Sub
    
    
    Private Sub ReleaseTile()
        ' Any error in the release is swallowed.
        On Error Resume Next
        ClickTimer.Enabled = False
        If selectedColumn < 0 Then Exit Sub
        
        Dim row As Integer = selectedRow
        Dim column As Integer = selectedColumn
        ' Cleared before redrawing so the cell is drawn from the normal image.
        selectedColumn = NoTile
        selectedRow = NoTile
        
        Dim g As Graphics = CreateGraphics()
        DrawTile(g , column , row)
        g.Dispose()
    End Sub

End Class
End Namespace
