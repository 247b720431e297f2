' Draws a three-row on-screen keyboard of 28 keys and reports which key is pressed.
' RecreateGraphics runs on each resize: it sizes the keys from the control's size and builds the
' normal and pressed key bitmaps and the label font, which paintKeys then stamps once per key. A
' mouse press maps the click position to a key index, repaints that key as pressed, starts a 200
' ms timer and raises LetterSelected with the key's label. Releasing the mouse or the timer tick
' calls clickCleanup, which redraws the key normally. The field lastIndex is shared state that
' records which key is currently drawn pressed.
Imports System.Drawing.Imaging

Namespace LetterGrid
Public Class LetterGridControl : Inherits Windows.Forms.Control
    Const c_keyColumnCount As Integer = 10
    Const c_keyRowCount As Integer = 3
    ''' <summary>
    ''' The top row holds indices 0 to 9, the second row 10 to 18 and the third row 19 to 27, so
    ''' each lower row has nine keys.
    ''' </summary>
    Const c_keyCount As Integer = 28
    ''' <summary>
    ''' As an index this means no key is pressed. Passed to paintKeys as flags, -1 has every bit
    ''' set, so every key is painted.
    ''' </summary>
    Const c_keyNone As Integer = -1

    Const keyLabels As String = "QWERTYUIOPASDFGHJKLZXCVBNM<*"

    Public Delegate Sub LetterSelectedHandler(ByVal key As String)

    Friend Event LetterSelected As LetterSelectedHandler

    Dim keyImage As Image
    Dim pressedKeyImage As Image
    Dim upArrow As Image
    Dim downArrow As Image
    Dim m_keyWidth As Integer
    Dim m_keyHeight As Integer
    ''' <summary>
    ''' Index of the key currently drawn pressed. MouseDown uses it to ignore a repeat press of the
    ''' same key, and paintKeys uses it to choose the pressed bitmap.
    ''' </summary>
    Dim lastIndex As Integer = c_keyNone
    Dim keyFont As Font
    ' char style
    Dim keyBrush As Brush = New SolidBrush(Drawing.Color.Black)
    ' key background
    Dim cellBrush As Brush = New SolidBrush(Drawing.Color.White)
    Dim m_imageAttributes As New ImageAttributes
    ''' <summary>
    ''' Ends the pressed look 200 ms after a press, even when no MouseUp arrives.
    ''' </summary>
    Private WithEvents ClickTimer As New Windows.Forms.Timer

    Public Sub New()
        ' Replaces the attributes created by the field initializer with the shared dimming
        ' attributes.
        m_imageAttributes = Global.Imaging.AppState.DimAttributes
    End Sub

    ''' <summary>
    ''' Holds the arrows that paintKeys draws on the keys that are not letters. While either one is
    ''' Nothing, its key shows only the blank key bitmap.
    ''' </summary>
    Public Sub SetImages(ByVal up As Image, ByVal down As Image)
        upArrow = up
        downArrow = down
        ' force paint
        Invalidate()
    End Sub

    ' set key background color
    Public Sub SetFillColor(ByVal fillColor As Drawing.Color)
        ' The old brush is disposed before it is replaced. No repaint is requested, so the new
        ' colour appears on the next paint.
        cellBrush.Dispose()
        cellBrush = New SolidBrush(fillColor)
    End Sub

    Public Function ScaleToRows(ByVal top As Integer, ByVal bottom As Integer) As Integer
        ' The result is computed from top alone, as three tenths of it. For example, top = 500
        ' gives 150.
        Return CInt(top / c_keyColumnCount * c_keyRowCount)
    End Function

    ''' <summary>
    ''' Left empty so the background is not erased before OnPaint. OnPaint draws every key and the
    ''' indent strips over it.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pea As Windows.Forms.PaintEventArgs)
    End Sub

    Protected Overrides Sub OnPaint(ByVal pea As Windows.Forms.PaintEventArgs)
        paintKeys(pea.Graphics, c_keyNone)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        RecreateGraphics()
    End Sub

    Private Sub KeyMouseDown(ByVal sender As Object, ByVal e As Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Dim row As Integer
        ' Example: with 30-pixel rows, Y = 70 gives row 2. Clicks below the third row are ignored.
        row = e.Y \ m_keyHeight
        If row >= c_keyRowCount Then
            Exit Sub
        End If

        Dim c As Integer
        Dim index As Integer
        If row = 0 Then
            index = e.X \ m_keyWidth
            If index >= c_keyColumnCount Then Exit Sub
        Else
            ' The lower rows are shifted right by half a key, so clicks in that left indent hit no
            ' key.
            If e.X <= m_keyWidth \ 2 Then
                Exit Sub
            End If
            ' Example: with keyWidth 40, X = 65 gives (65 - 20) \ 40 = 1. On row 1 that is index
            ' 11.
            c = (e.X - m_keyWidth \ 2) \ m_keyWidth
            If c >= 9 Then Exit Sub
            If row = 1 Then
                index = c_keyColumnCount + c
            Else
                index = 19 + c
            End If
        End If
        If index = lastIndex Then Exit Sub
        ' Releases any other key still shown pressed before lastIndex is overwritten.
        clickCleanup()

        lastIndex = index
        Dim g As Graphics = CreateGraphics
        paintKey(g, index)
        g.Dispose()
        ClickTimer.Interval = 200
        ClickTimer.Enabled = True
        ' The label sent out is the character at the key's index in the decoded label string.
        RaiseEvent LetterSelected(StringDecoder.TextCodec.Decode("UQBXAEUAUgBUAFkAVQBJAE8AUABBAFMARABGAEcASABKAEsATABaAFgAQwBWAEIATgBNADwAKgA=").Substring(index, 1))

    End Sub

    Private Sub KeyMouseUp(ByVal sender As Object, ByVal e As Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        clickCleanup()
    End Sub

    Private Sub ClickTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClickTimer.Tick
        clickCleanup()
    End Sub

    Private Sub RecreateGraphics()
        If keyImage IsNot Nothing Then keyImage.Dispose()
        If pressedKeyImage IsNot Nothing Then pressedKeyImage.Dispose()
        If keyFont IsNot Nothing Then keyFont.Dispose()
        ' Integer division drops leftover pixels, and the Max keeps the bitmap sizes positive.
        ' Example: a 405x90 control gives 40x30 keys.
        m_keyWidth = Math.Max(1, Width \ c_keyColumnCount)
        m_keyHeight = Math.Max(1, Height \ c_keyRowCount)
        keyImage = New Bitmap(m_keyWidth, m_keyHeight)
        pressedKeyImage = New Bitmap(m_keyWidth, m_keyHeight)

        ' fill it
        Dim g As Graphics
        g = Graphics.FromImage(keyImage)
        g.Clear(Drawing.Color.LightGray)
        DrawCellBorder(g, m_keyWidth, m_keyHeight)
        g.Dispose()

        ' fill it
        g = Graphics.FromImage(pressedKeyImage)
        g.Clear(Drawing.Color.LightYellow)
        DrawCellBorder(g, m_keyWidth, m_keyHeight)
        g.Dispose()

        ' The font size is a quarter or a half of the key's smaller side. With 40x30 keys that is
        ' 7.5 or 15.
        If Global.Imaging.AppState.ScreenLayout.SmallLetters Then
            keyFont = New Font(StringDecoder.TextCodec.Decode("VABhAGgAbwBtAGEA"), CSng(Math.Min(m_keyHeight, m_keyWidth) / 4), FontStyle.Bold)
        Else
            keyFont = New Font(StringDecoder.TextCodec.Decode("VABhAGgAbwBtAGEA"), CSng(Math.Min(m_keyHeight, m_keyWidth) / 2), FontStyle.Bold)
        End If
        Invalidate()
    End Sub

    ''' <summary>
    ''' Draws a bevel with light top and left edges and dark bottom and right edges. The last pixel
    ''' sits at size - 1.
    ''' </summary>
    Public Sub DrawCellBorder(ByVal g As Graphics, ByVal cellWidth As Integer, ByVal cellHeight As Integer)
        Dim highlightPen As New Pen(System.Drawing.Color.WhiteSmoke)
        Dim darkColor As New Pen(System.Drawing.Color.DarkGray)
        'light color
        g.DrawLine(highlightPen, 0, 0, 0, cellHeight - 1)
        g.DrawLine(highlightPen, 0, 0, cellWidth - 1, 0)
        ' dark color
        g.DrawLine(darkColor, cellWidth - 1, 0, cellWidth - 1, cellHeight - 1)
        g.DrawLine(darkColor, 0, cellHeight - 1, cellWidth - 1, cellHeight - 1)
        highlightPen.Dispose()
        darkColor.Dispose()
    End Sub

    Private Sub paintKey(ByVal g As Graphics, ByVal index As Integer)
        ' Turns the index into a one-bit mask. Index 3 gives 8, so only key 3 is redrawn.
        paintKeys(g, CInt(2 ^ index))
    End Sub

    Private Sub paintKeys(ByVal g As Graphics, ByVal flags As Integer)
        Dim keyRow As Integer, keyColumn As Integer
        Dim keyIndex As Integer
        Dim keydown As Boolean

        keyIndex = 0
        Do
            ' The Integer flags are widened to Long here, so -1 still matches every key.
            If (flags And CLng(2 ^ keyIndex)) <> 0 Then

                keydown = (keyIndex = lastIndex)

                If keyIndex < c_keyColumnCount Then
                    keyRow = 0
                    keyColumn = keyIndex
                ElseIf keyIndex < 19 Then
                    keyRow = 1
                    keyColumn = keyIndex - c_keyColumnCount
                Else
                    keyRow = 2
                    ' Third-row keys start at index 19, so index 21 is column 2.
                    keyColumn = keyIndex - c_keyColumnCount - 9
                End If

                Dim offset As Integer = keyColumn * m_keyWidth
                ' Lower rows are offset by half a key to stagger them under the top row.
                If keyRow > 0 Then offset += (m_keyWidth \ 2)
                Dim keyTop As Integer = keyRow * m_keyHeight

                ' Keys at the row ends also fill the indent strip on the left, or the space past
                ' the last key on the right, with the cell brush.
                If keyColumn = 0 AndAlso keyRow > 0 Then
                    g.FillRectangle(cellBrush, 0, keyTop, offset, m_keyHeight)
                End If

                If keyColumn = 8 AndAlso keyRow > 0 Then
                    g.FillRectangle(cellBrush, offset + m_keyWidth, keyTop, Width - (offset + m_keyWidth), m_keyHeight)
                End If

                If keydown Then
                    g.DrawImage(pressedKeyImage, offset, keyTop)
                Else
                    g.DrawImage(keyImage, offset, keyTop)
                End If

                If Char.IsLetter(StringDecoder.TextCodec.Decode("UQBXAEUAUgBUAFkAVQBJAE8AUABBAFMARABGAEcASABKAEsATABaAFgAQwBWAEIATgBNADwAKgA=").Chars(keyIndex)) Then
                    Dim labelSize As SizeF
                    Dim keyLabel As String
                    keyLabel = StringDecoder.TextCodec.Decode("UQBXAEUAUgBUAFkAVQBJAE8AUABBAFMARABGAEcASABKAEsATABaAFgAQwBWAEIATgBNADwAKgA=").Substring(keyIndex, 1)
                    labelSize = g.MeasureString(keyLabel, keyFont)
                    g.DrawString(keyLabel, keyFont, keyBrush, _
                        CSng(offset + (m_keyWidth - labelSize.Width) / 2), _
                        CSng(keyTop + (m_keyHeight - labelSize.Height) / 2) _
                    )
                Else
                    Dim arrowImage As Image
                    ' A key that is not a letter gets the down arrow when its character matches
                    ' the decoded marker, and the up arrow otherwise.
                    If CStr(StringDecoder.TextCodec.Decode("UQBXAEUAUgBUAFkAVQBJAE8AUABBAFMARABGAEcASABKAEsATABaAFgAQwBWAEIATgBNADwAKgA=").Chars(keyIndex)) = StringDecoder.TextCodec.Decode("PAA=") Then
                        arrowImage = downArrow
                    Else
                        arrowImage = upArrow
                    End If
                    If arrowImage IsNot Nothing Then
                        Dim imageHeight As Integer
                        Dim imageWidth As Integer
                        ' The arrow is scaled to fit half the key in both directions while keeping
                        ' its aspect ratio. A 16x16 arrow on a 40x30 key uses min(20/16, 15/16) =
                        ' 0.9375, which gives 15x15, centred.
                        Dim arrowScale As Double = Math.Min(m_keyWidth / 2 / arrowImage.Width, m_keyHeight / 2 / arrowImage.Height)
                        imageWidth = CInt(arrowImage.Width * arrowScale)
                        imageHeight = CInt(arrowImage.Height * arrowScale)
                        g.DrawImage(arrowImage, New Rectangle(CInt(offset + (m_keyWidth - imageWidth) / 2), CInt(keyTop + (m_keyHeight - imageHeight) / 2), imageWidth, imageHeight), 0, 0, arrowImage.Width, arrowImage.Height, GraphicsUnit.Pixel, Global.Imaging.AppState.DimAttributes)

                    End If

                End If


            End If
            keyIndex += 1
        Loop Until keyIndex > c_keyCount - 1
    End Sub

    Private Sub clickCleanup()
        On Error Resume Next
        ClickTimer.Enabled = False
        Dim g As Graphics
        ' The field is cleared before the repaint so that paintKeys draws this key unpressed. The
        ' local copy keeps the index that must be redrawn.
        Dim lastIndex As Integer = Me.lastIndex
        Me.lastIndex = c_keyNone
        If lastIndex >= 0 Then
            g = CreateGraphics
            paintKey(g, lastIndex)
            g.Dispose()
        End If

    End Sub

End Class
End Namespace
