' Draws a horizontal strip of equal-width image buttons and reports which one is pressed. AddSlot
' and ClearSlots change the slot list and set needsUpdate, so the next paint rebuilds the shared
' up and down background bitmaps through UpdateImages. PaintButtons draws each slot's picture over
' one of those bitmaps. A mouse press marks one slot as down, repaints it, raises SelectionChanged
' and starts ClickTimer. A mouse release or the timer tick then redraws it as up through
' SafeResetDown.
Namespace ImageStrip

Public Class ImageStripControl
  Inherits Control
  ' Implements a toolbar control with image buttons.

  ' --- Constants
  Const Spacing As Integer = 0
  Const NoneDown As Integer = -1


  ' --- Members
  Public Delegate Sub SelectionHandler(ByVal index As Integer)

  ' Easy access to internal buttons
  Friend Event SelectionChanged As SelectionHandler

  Dim upImage As Image    ' Up image
  Dim downImage As Image    ' Down image
  ''' <summary>
  ''' Magenta pixels in the slot pictures are drawn transparent, set up in the constructor.
  ''' </summary>
  Dim keyAttributes As New System.Drawing.Imaging.ImageAttributes
  Dim slots As New ArrayList
  Dim buttonWidth, buttonHeight As Integer
  ''' <summary>
  ''' Index of the slot drawn with the down bitmap, or NoneDown.
  ''' </summary>
  Dim downIndex As Integer = NoneDown
  Dim needsUpdate As Boolean = True
  ' To have a better look when clicking
  Private WithEvents ClickTimer As New System.Windows.Forms.Timer
#Region " Interface "

  Public Sub New()
    keyAttributes.SetColorKey(Color.Magenta, Color.Magenta)
  End Sub

  Public Sub ClearSlots()
    ' Clears internal image list
    slots.Clear()
    needsUpdate = True
    Invalidate()
  End Sub

  Public Sub AddSlot(ByVal image As Image, ByVal scale As Double)
    ' Adds a button
    If scale <= 0 Or scale > 1 Then
      Throw New Exception(StringDecoder.TextCodec.Decode("aQBuAHYAYQBsAGkAZAAgAHMAYwBhAGwAZQAgAHYAYQBsAHUAZQA="))
    End If

    ' The cap of 16 keeps every slot's bit within the Integer flag mask used by PaintButton and
    ' PaintButtons.
    If slots.Count >= 16 Then
      Throw New Exception(StringDecoder.TextCodec.Decode("VABvAG8AIABtAGEAbgB5ACAAYgB1AHQAdABvAG4AcwAgAGkAbgAgAGsAZQB5AHAAYQBkAA=="))
    End If

    Dim newSlot As New ImageSlot

    newSlot.Picture = image
    newSlot.Scale = scale

    slots.Add(newSlot)

    needsUpdate = True
    Invalidate()
  End Sub


  ''' <summary>
  ''' The slot width is the share of Width per slot, capped at a quarter of Height; e.g. 200, 100, 4
  ''' gives min(50, 25) = 25.
  ''' </summary>
  Public Function ClampOffset(ByVal Width As Integer, _
        ByVal Height As Integer, ByVal count As Integer) As Integer
    ' Calculate the button size that
    ' fits into a given area
    Dim slotWidth As Integer = CInt(Width / count)

    If slotWidth > Height \ 4 Then
      slotWidth = Height \ 4
    End If

    ClampOffset = slotWidth
  End Function

  ''' <summary>
  ''' Left empty, so no background is erased before OnPaint draws.
  ''' </summary>
  Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
  End Sub

  Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
    ' Main paint method
    If needsUpdate Then UpdateImages()
    ' A flag of -1 has every bit set, so all slots are painted.
    PaintButtons(e.Graphics, -1)
  End Sub

  Protected Overrides Sub OnResize(ByVal e As EventArgs)
    ' Resize (refresh all buttons)
    MyBase.OnResize(e)
    UpdateImages()
  End Sub

#End Region


  Private Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseDown
    ' Mouse was pressed
    If buttonWidth <= 0 Then
      Return
    End If
    ' With Width 100 and three slots, buttonWidth is 33, so x = 99 gives index 3, which the next
    ' check rejects.
    Dim index As Integer = e.X \ buttonWidth
    ' The leftover pixels right of the last button, or slots cleared since, hold no button.
    If index >= slots.Count Then
      Return
    End If
    If index = downIndex Then
      Return
    End If

    ' Reset old pressed buttons, if any
    SafeResetDown()

    ' Set the button as down
    downIndex = index
    ' Only the pressed slot is repainted, straight onto the control rather than through
    ' Invalidate.
    Dim g As Graphics = CreateGraphics()
    PaintButton(g, index)
    g.Dispose()

    ' Start the click-timer so that the button won't be down forever
    ClickTimer.Interval = 200
    ClickTimer.Enabled = True
    RaiseEvent SelectionChanged(index)
  End Sub

  Private Sub OnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseUp
    ' The mouse was released
    SafeResetDown()
  End Sub

  Private Sub ClickTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ClickTimer.Tick
    SafeResetDown()
  End Sub

  Private Sub UpdateImages()
    ' Updates and caches toolbar buttons, both up and down
    needsUpdate = False

    If upImage IsNot Nothing Then
      upImage.Dispose()
    End If
    If downImage IsNot Nothing Then
      downImage.Dispose()
    End If

    If slots.Count > 0 Then
      ' Integer division drops the remainder; e.g. 100 pixels over 3 slots gives 33 each, leaving
      ' 1 pixel unpainted at the right.
      buttonWidth = (Width - (slots.Count + 1) * Spacing) \ slots.Count
      buttonHeight = Height - Spacing

      ' Math.Max keeps the bitmaps at least 1x1 when the control is narrower than the slot count
      ' or has no height.
      upImage = New Bitmap(Math.Max(1, buttonWidth), Math.Max(1, buttonHeight))
      downImage = New Bitmap(Math.Max(1, buttonWidth), Math.Max(1, buttonHeight))

      Dim buttonGraphics As Graphics = Graphics.FromImage(upImage)
      buttonGraphics.Clear(Color.LightGray)
      DrawFrame(buttonGraphics, buttonWidth, buttonHeight)
      buttonGraphics.Dispose()

      buttonGraphics = Graphics.FromImage(downImage)
      buttonGraphics.Clear(Color.LightYellow)
      DrawFrame(buttonGraphics, buttonWidth, buttonHeight)
      buttonGraphics.Dispose()
    End If

    ' With no slots, the old bitmaps are disposed but not replaced, and PaintButtons draws
    ' nothing.
    Invalidate()
  End Sub


  Public Sub DrawFrame(ByVal g As Graphics, ByVal Width As Integer, _
     ByVal Height As Integer)
    Dim lightPen As New Pen(Color.WhiteSmoke)
    Dim darkPen As New Pen(Color.DarkGray)
    g.DrawLine(lightPen, 0, 0, 0, Height - 1)
    g.DrawLine(lightPen, 0, 0, Width - 1, 0)
    g.DrawLine(darkPen, Width - 1, 0, Width - 1, Height - 1)
    g.DrawLine(darkPen, 0, Height - 1, Width - 1, Height - 1)

    lightPen.Dispose()
    darkPen.Dispose()
  End Sub

  ''' <summary>
  ''' Turns the index into the single bit 2^index, so only that slot is drawn.
  ''' </summary>
  Private Sub PaintButton(ByVal g As Graphics, ByVal index As Integer)
    ' Convert index to flag
    PaintButtons(g, CInt(2 ^ index))
  End Sub

  Private Sub PaintButtons(ByVal g As Graphics, ByVal flags As Integer)
    ' Updates all buttons with the flags
    Dim i As Integer
    For i = 0 To slots.Count - 1
      ' A slot is drawn only when its bit is set in flags.
      If (flags And CLng(2 ^ i)) <> 0 Then
        Dim paintedSlot As ImageSlot = slots(i), _
         down As Boolean = (i = downIndex)
        Dim x As Integer = i * buttonWidth + (i + 1) * Spacing
        Dim y As Integer = 0
        If down Then
          g.DrawImage(downImage, x, 0)
        Else
          g.DrawImage(upImage, x, y)
        End If

        ' The picture fits the button while keeping its aspect ratio, then shrinks by Scale; e.g.
        ' a 64x32 picture in 33x40 with scale 0.5 gives ratio 0.258 and a 16x8 picture, centered
        ' at offset 8 from x.
        Dim ratio As Double = Math.Min(buttonWidth / paintedSlot.Picture.Width, buttonHeight / paintedSlot.Picture.Height)
        ratio *= paintedSlot.Scale
        Dim pictureWidth As Integer = CInt(paintedSlot.Picture.Width * ratio)
        Dim pictureHeight As Integer = CInt(paintedSlot.Picture.Height * ratio)

        g.DrawImage(paintedSlot.Picture, New Rectangle( _
          CInt(x + (buttonWidth - pictureWidth) / 2), CInt(y + (buttonHeight - pictureHeight) / 2), _
          pictureWidth, pictureHeight), 0, 0, paintedSlot.Picture.Width, paintedSlot.Picture.Height, _
          GraphicsUnit.Pixel, keyAttributes)
      End If
    Next i
  End Sub

  Private Sub SafeResetDown()
    ' Any error during the reset is skipped, so mouse and timer handlers never raise from it.
    On Error Resume Next
    ClickTimer.Enabled = False
    If downIndex < 0 Then Return
    Dim index As Integer = downIndex
    ' downIndex is cleared before repainting, so PaintButton draws the slot with the up bitmap.
    downIndex = NoneDown
    Dim g As Graphics = CreateGraphics()
    PaintButton(g, index)
    g.Dispose()
  End Sub

  ' Holds a button
  Private Class ImageSlot
    Public Picture As Image
    Public Scale As Double
  End Class

End Class

End Namespace
