' Draws a pile of unit blocks held in an 8×8×8 grid as an isometric picture, reads a typed number
' from an embedded tile keypad, and checks it against the block count. Generate chooses size
' limits from the game level and stage and calls CreateRoom, which carves a box down to a random
' target and loads the result through ClearBlocks and AddBlock. The occupancy grid, its bounding
' extents and the block count are the state every part shares. Painting copies a cached back
' buffer that DrawRoom rebuilds whenever mRedrawRoom is set. A check shows a result image, and
' ResultTimer's tick later raises AnswerChecked and clears the image.
Imports System.IO
Imports System.Drawing.Imaging


Namespace BrainSchool
''' <summary>
''' The control owns the keypad as a child control and paints its whole surface itself from a back
''' buffer.
''' </summary>
Public Class BlocksPanel
    Inherits System.Windows.Forms.Control

#Region " Blocks "
    'Blocks:
    '8 rows, 8 columns, 8 layers
    'in the order X, Y, Z
    Private Const CAN_COUNT As Integer = 8
    ''' <summary>
    ''' The same angle drives the layout pass, the pixel drawing pass and the block sprites. Its
    ''' cosine is about 0.894 and its sine about 0.447, so each grid step moves a block roughly
    ''' twice as far across as it moves down.
    ''' </summary>
    Private Const THETA As Double = 0.463647609

    ''' <summary>
    ''' DrawRoom sets the colour key from pixel (1,1) of the blue sprite, a corner outside all three
    ''' faces. This makes the sprite background see-through when blocks are drawn over each other.
    ''' </summary>
    Private mBlockKeyAttributes As New System.Drawing.Imaging.ImageAttributes

#End Region

    ''' <summary>
    ''' Adds the keypad as a child and gives it normal and selected tile images loaded from embedded
    ''' resources, scaled for the display class.
    ''' </summary>
    Sub New()
        MyBase.New()

        KeypadControl.Visible = True

        Me.Controls.Add(KeypadControl)
        Dim keypadImage As Image
        Dim keypadSelectedImage As Image
        Dim resourceAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim s As Stream

        s = resourceAssembly.GetManifestResourceStream(StringDecoder.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ASwBlAHkAcABhAGQALgBnAGkAZgA="))
        keypadImage = New Bitmap(s)
        s = resourceAssembly.GetManifestResourceStream(StringDecoder.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ASwBlAHkAcABhAGQAUwBlAGwAZQBjAHQAZQBkAC4AZwBpAGYA"))
        keypadSelectedImage = New Bitmap(s)
        ' iArea stays 0 when the display is neither QVGA nor VGA. If both flags were set, VGA
        ' would win because it is tested second.
        Dim iArea As Integer
        If GlobalData.Display.IsQvga Then
            iArea = 1
        End If
        If GlobalData.Display.IsVga Then
            iArea = 2
        End If
        KeypadControl.SetTileBitmaps(ImageHelper.GetResizedImage(keypadImage, iArea), _
                               ImageHelper.GetResizedImage(keypadSelectedImage, iArea))

    End Sub

    ' Raised when an answer has been checked
    Friend Event AnswerChecked(ByVal success As Boolean, ByVal impResult As Integer)
    ' Keypad control
    Private WithEvents KeypadControl As New App.Tiles.TileGridControl
    ''' <summary>
    ''' One-shot delay between showing a result and reporting it; KeypadButtonPressed starts it and
    ''' TimerReset stops it.
    ''' </summary>
    Private WithEvents ResultTimer As New System.Windows.Forms.Timer

#Region " Declarations "
    ' Graphics variables
    Private mBackGraphics As System.Drawing.Graphics
    ''' <summary>
    ''' Dirty flag. Any change to blocks, answer text or result image sets it and calls Invalidate,
    ''' and OnPaint rebuilds the buffer only while it is set.
    ''' </summary>
    Private mRedrawRoom As Boolean = True
    ' Cached block size
    Private mBlockWidth As Integer = -1
    ''' <summary>
    ''' Bitmap the size of the whole control, recreated on every DrawRoom so it follows resizes.
    ''' </summary>
    Private mBackBuffer As Image
    ''' <summary>
    ''' Nothing while no result is shown; otherwise it is the same reference as mImageOK or
    ''' mImageError, which TimerReset compares by identity.
    ''' </summary>
    Private mResultImage As Image
    Private mImageOK As Image
    Private mImageError As Image
    ''' <summary>
    ''' The blue set colours blocks in even X columns and the grey set colours odd ones, via the two
    ''' sprites made by CreateTwoSidedBlock.
    ''' </summary>
    Private brushBlue1 As System.Drawing.Brush = New SolidBrush(Color.PowderBlue)
    Private brushBlue2 As System.Drawing.Brush = New SolidBrush(Color.DeepSkyBlue)
    Private brushBlue3 As System.Drawing.Brush = New SolidBrush(Color.SteelBlue)
    Private brushWhite1 As System.Drawing.Brush = New SolidBrush(Color.Gainsboro)
    Private brushWhite2 As System.Drawing.Brush = New SolidBrush(Color.Silver)
    Private brushWhite3 As System.Drawing.Brush = New SolidBrush(Color.DarkGray)
    Private brushYellow As System.Drawing.Brush = New SolidBrush(Color.Yellow)
    Private brushBlack As System.Drawing.Brush = New SolidBrush(Color.Black)
    Private penBlack As System.Drawing.Pen = New Pen(Color.Black)

    ''' <summary>
    ''' One shared generator, so rooms built in quick succession do not come from the same seed.
    ''' </summary>
    Private mRand As New Random
#End Region

    ' Accept an image for the result
    Public Sub SetImages(ByVal imgResultOK As Image, _
                         ByVal imgResultError As Image, _
                         ByVal imgKeypadEnter As Image)
        ' These two references are what TimerReset compares mResultImage against to choose the
        ' success flag.
        mImageOK = imgResultOK
        mImageError = imgResultError
        KeypadControl.SetOverlayImage(imgKeypadEnter)
    End Sub


#Region " Instance Properties "

    ''' <summary>
    ''' Holds up to two typed digits; an empty string means nothing has been typed yet.
    ''' </summary>
    Private strCurrentAnswer As String = ""

    ' The room contents
    Private RoomContents(7, 7, 7) As Boolean
    ''' <summary>
    ''' An extent of -1 marks an empty room. AddBlock widens these bounds, ClearBlocks resets them,
    ''' and DrawRoom loops only inside them.
    ''' </summary>
    Dim mRoomMinX As Integer = -1
    Dim mRoomMaxX As Integer = -1
    Dim mRoomMinY As Integer = -1
    Dim mRoomMaxY As Integer = -1
    Dim mRoomMinZ As Integer = -1
    Dim mRoomMaxZ As Integer = -1
    ''' <summary>
    ''' Counts distinct occupied cells, because AddBlock ignores duplicates. It is the correct
    ''' answer and the reported score.
    ''' </summary>
    Dim mRoomBlockCount As Integer = 0

    ' Offsets
    Dim mOffsetLeft As Integer
    ''' <summary>
    ''' Pixel origin of grid cell (0,0,0), computed in DrawRoom so the shape is centred above the
    ''' keypad.
    ''' </summary>
    Dim mOffsetTop As Integer
    ''' <summary>
    ''' Kept as a Bitmap because DrawRoom reads a pixel from it to set the colour key.
    ''' </summary>
    Dim mImageBlockSides As Bitmap
    Dim mImageBlockTop As Image


#End Region

#Region " Ticks "

    ''' <summary>
    ''' The keypad size is fixed per display class and the keypad is pinned to the bottom edge. On
    ''' other displays it keeps its current size and is only re-anchored.
    ''' </summary>
    Private Sub BlocksPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If GlobalData.Display.IsVga Then
            KeypadControl.Height = 148
            KeypadControl.Width = 480
        End If
        If GlobalData.Display.IsQvga Then
            KeypadControl.Height = 74
            KeypadControl.Width = 240
        End If
        KeypadControl.Bounds = New Rectangle(0, Me.Height - KeypadControl.Height, KeypadControl.Width, KeypadControl.Height)
    End Sub

#End Region

#Region " Keypad while solving "

    ''' <summary>
    ''' The timer is disabled first, so each check is reported once. On Error Resume Next lets the
    ''' remaining steps still run if a handler of AnswerChecked throws.
    ''' </summary>
    Private Sub TimerReset(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultTimer.Tick
        On Error Resume Next
        ResultTimer.Enabled = False
        ' Report the result
        If mResultImage Is mImageOK Then RaiseEvent AnswerChecked(True, CalcRoomScores())
        If mResultImage Is mImageError Then RaiseEvent AnswerChecked(False, CalcRoomScores())

        ' Clearing the image and forcing a redraw removes the result overlay and leaves the plain
        ' room.
        mResultImage = Nothing
        mRedrawRoom = True
        Me.Invalidate()
    End Sub

#End Region

#Region " Interface for Levelling: Plug into trainer "

#Region "AddBlock"
    ''' <summary>
    ''' Coordinates must lie in 0..7 to stay inside the array. Setting a cell that is already
    ''' occupied returns at once, so the count and extents stay unchanged. For example,
    ''' AddBlock(2,5,0) followed by AddBlock(4,1,0) gives X in 2..4, Y in 1..5 and Z in 0..0.
    ''' </summary>
    Public Sub AddBlock(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer)
        If RoomContents(x, y, z) Then
            Exit Sub
        End If
        RoomContents(x, y, z) = True
        mRoomBlockCount = mRoomBlockCount + 1
        ' The -1 sentinel makes the first block set both the minimum and the maximum of every
        ' axis.
        If (mRoomMinX < 0) Or (x < mRoomMinX) Then
            mRoomMinX = x
        End If
        If (mRoomMaxX < 0) Or (x > mRoomMaxX) Then
            mRoomMaxX = x
        End If
        If (mRoomMinY < 0) Or (y < mRoomMinY) Then
            mRoomMinY = y
        End If
        If (mRoomMaxY < 0) Or (y > mRoomMaxY) Then
            mRoomMaxY = y
        End If
        If (mRoomMinZ < 0) Or (z < mRoomMinZ) Then
            mRoomMinZ = z
        End If
        If (mRoomMaxZ < 0) Or (z > mRoomMaxZ) Then
            mRoomMaxZ = z
        End If

        mRedrawRoom = True
        Me.Invalidate()
    End Sub
#End Region

#End Region

#Region "ClearHistory"
    ''' <summary>
    ''' Empties the list Generate uses to reject repeats, so rooms shown earlier can appear again.
    ''' </summary>
    Public Sub ClearHistory()
        mRoomHistory.Clear()
    End Sub
#End Region

#Region "CalculateScores"
    ''' <summary>
    ''' The score is simply the number of blocks currently in the room.
    ''' </summary>
    Public Function CalcRoomScores() As Integer
        CalcRoomScores = mRoomBlockCount
    End Function
#End Region

#Region " Draw the room "

    ''' <summary>
    ''' Left empty so the background is never erased before OnPaint. The back buffer covers the
    ''' whole control, and skipping the erase avoids flicker.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Rebuilds the buffer on the first paint or after any change; otherwise it only copies the
    ''' cached image.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If mRedrawRoom Or mBackBuffer Is Nothing Then
            DrawRoom()
        End If
        e.Graphics.DrawImage(mBackBuffer, 0, 0)
    End Sub
#End Region

#Region " Draw Room to Bitmap from Contents "

    ''' <summary>
    ''' Empties every cell and restores the empty-room sentinels. CreateRoom calls it both before
    ''' carving and before reloading the final blocks.
    ''' </summary>
    Public Sub ClearBlocks()
        Dim x As Integer
        Dim y As Integer
        Dim z As Integer

        For x = 0 To 7
            For y = 0 To 7
                For z = 0 To 7
                    RoomContents(x, y, z) = False
                Next
            Next
        Next

        mRoomMinX = -1
        mRoomMaxX = -1
        mRoomMinY = -1
        mRoomMaxY = -1
        mRoomMinZ = -1
        mRoomMaxZ = -1
        mRoomBlockCount = 0
        ' Set the flag so that the room will redraw
        mRedrawRoom = True

        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Works in two passes. The first measures the projected extent of the blocks in block units to
    ''' choose a pixel scale and offset. The second draws each block sprite in painter's order, and
    ''' the answer text and result overlay are drawn last.
    ''' </summary>
    Private Sub DrawRoom()
        mRedrawRoom = False
        ' Release the previous buffer
        If Not mBackGraphics Is Nothing Then
            mBackGraphics.Dispose()
        End If
        If Not mBackBuffer Is Nothing Then
            mBackBuffer.Dispose()
        End If

        'Create a new bitmap
        mBackBuffer = New Bitmap(Me.Width, Me.Height)
        ' The Graphics is kept in a field so the next call can dispose it together with the old
        ' buffer.
        mBackGraphics = Graphics.FromImage(mBackBuffer)

        ' Fill the background of the bitmap
        mBackGraphics.Clear(Color.LightGreen)
        ' Check that there are blocks to draw
        If mRoomBlockCount <= 0 Then
            ' An empty room leaves only the green fill, which also skips drawing the answer text
            ' and the result image.
            Exit Sub
        End If

        ' Pass one uses unit-sized blocks, so these stay fractional here.
        Dim cos As Double = Math.Cos(THETA)
        Dim sin As Double = Math.Sin(THETA)

        ' Extent of the projected room
        Dim minProjX As Double = 10000
        ' Sentinel bounds that any real projected corner replaces.
        Dim maxProjX As Double = -10000
        Dim minProjY As Double = 10000
        Dim maxProjY As Double = -10000

        Dim areaWidth As Integer = Me.Width
        ' Blocks are laid out only in the area above the keypad strip.
        Dim areaHeight As Integer = (Me.Height - KeypadControl.Height)

        Dim projSide As Double

        Dim zIdx As Integer
        Dim yIdx As Integer
        Dim xIdx As Integer

        Dim projX As Double
        Dim projY As Double

        ' For a single block at (0,0,0), projX is -0.894 and projY is -1. The maxima become 0.894
        ' and 0.894, so the shape spans about 1.789 units across and 1.894 units down.
        For zIdx = mRoomMinZ To mRoomMaxZ
            For yIdx = mRoomMinY To mRoomMaxY
                For xIdx = mRoomMinX To mRoomMaxX
                    ' Is this block present ?
                    If RoomContents(xIdx, yIdx, zIdx) Then
                        ' Calculate the projection of the corner in X.
                        ' X is oriented as (-Cos[Theta],Sin[Theta])
                        ' with respect to the projection
                        projX = (yIdx - xIdx) * cos - cos
                        ' Calculate the projection of the corner in Y.
                        ' Y is oriented as (Cos[Theta],Sin[Theta])
                        projY = (yIdx + xIdx) * sin - zIdx - 1
                        ' Check if the point is lower/higher
                        If projX < minProjX Then
                            minProjX = projX
                        End If
                        If projX + (cos * 2) > maxProjX Then
                            maxProjX = projX + (cos * 2)
                        End If
                        If projY < minProjY Then
                            minProjY = projY
                        End If
                        If projY + (sin * 2) + 1 > maxProjY Then
                            maxProjY = projY + (sin * 2) + 1
                        End If
                    End If
                Next
            Next
        Next

        ' Pixels per block unit, set to 60% of the size that would just fit. For one block in a
        ' 240×246 area, the fits are 134 and 130, giving 78.
        projSide = Math.Min(areaWidth / (maxProjX - minProjX), areaHeight / (maxProjY - minProjY)) * 0.6

        Dim IntWidth As Integer = CInt(projSide)

        ' Caps the block width at an eighth of the area width and shrinks the scale in proportion.
        ' In the 240-wide example, 78 is above 30, so projSide is divided by 2.6 and the width
        ' becomes 30.
        If IntWidth > areaWidth / 8 Then
            projSide /= IntWidth / (areaWidth / 8)
            IntWidth = CInt(areaWidth / 8)
        End If
        ' Pixel width and height of the whole projected shape at the chosen scale.
        Dim IntDepth As Integer = CInt(projSide * (maxProjX - minProjX))
        Dim IntHeight As Integer = CInt(projSide * (maxProjY - minProjY))

        ' Centres the shape, then shifts by the part of its span that lies left of or above the
        ' projection origin. For the single block, a 54-pixel depth gives (240-54)/2 +
        ' 54·0.894/1.789 = 93 + 27 = 120.
        mOffsetLeft = CInt(((areaWidth - IntDepth) / 2) + (IntDepth * -minProjX / (maxProjX - minProjX)))
        mOffsetTop = CInt(((areaHeight - IntHeight) / 2) + (IntHeight * -minProjY / (maxProjY - minProjY)))

        ' The sprites are rebuilt only when the block width changes; the old ones are disposed
        ' first.
        If mBlockWidth <> IntWidth Then
            mBlockWidth = IntWidth
            ' Create the images if required, releasing the ones of the old size
            If mImageBlockSides IsNot Nothing Then mImageBlockSides.Dispose()
            If mImageBlockTop IsNot Nothing Then mImageBlockTop.Dispose()
            mImageBlockSides = CType(CreateTwoSidedBlock(IntWidth, True), Bitmap)
            mImageBlockTop = CreateTwoSidedBlock(IntWidth, False)
            ' The key colour comes from the blue sprite and is applied to both sprites through the
            ' same attributes.
            mBlockKeyAttributes.SetColorKey(mImageBlockSides.GetPixel(1, 1), mImageBlockSides.GetPixel(1, 1))
        End If

        ' Whole pixel steps for the block size
        cos = CInt(mBlockWidth * Math.Cos(THETA))
        ' Steps are rounded to whole pixels so adjacent sprites meet exactly. A width of 30 gives
        ' steps of 27 and 13, matching the 55×57 sprite made by CreateTwoSidedBlock.
        sin = CInt(mBlockWidth * Math.Sin(THETA))

        ' Ascending Z, then Y, then X is painter's order. Higher layers and cells with larger X+Y,
        ' which sit lower on screen and nearer the viewer, are drawn later and cover the ones
        ' behind them.
        For zIdx = mRoomMinZ To mRoomMaxZ
            For yIdx = mRoomMinY To mRoomMaxY
                For xIdx = mRoomMinX To mRoomMaxX
                    If RoomContents(xIdx, yIdx, zIdx) Then
                        projX = (yIdx - xIdx) * cos - cos
                        ' Each layer lifts a block by one full block width on screen.
                        projY = (yIdx + xIdx) * sin - zIdx * mBlockWidth - mBlockWidth
                        Dim blockImage As Bitmap = Nothing
                        ' Alternating colour by X parity keeps neighbouring columns apart
                        ' visually.
                        If (xIdx Mod 2) = 0 Then
                            blockImage = mImageBlockSides
                        Else
                            blockImage = CType(mImageBlockTop, Bitmap)
                        End If

                        ' Passing the key attributes drops the sprite's background so only the
                        ' faces cover what is already drawn.
                        mBackGraphics.DrawImage(blockImage, _
                                        New Rectangle( _
                                                        CInt(mOffsetLeft + projX), _
                                                        CInt(mOffsetTop + projY), _
                                                        blockImage.Width, _
                                                        blockImage.Height _
                                        ), _
                                            0, 0, blockImage.Width, blockImage.Height, _
                                            GraphicsUnit.Pixel, mBlockKeyAttributes)

                    End If
                Next
            Next
        Next

        ' Draw the text
        If strCurrentAnswer.Length > 0 Then
            ' Places the answer text 10 pixels in from the right edge and 10 pixels above the
            ' keypad. The font is created per draw and disposed right after.
            Dim font As Font = New Font("Tahoma", 14, FontStyle.Bold)
            Dim StringSize As SizeF = mBackGraphics.MeasureString(strCurrentAnswer, font)
            DrawStringOffset(mBackGraphics, strCurrentAnswer, font, _
                             CInt(Me.Width - 10 - StringSize.Width), _
                             CInt(Me.Height - Me.KeypadControl.Height - 10 - StringSize.Height), _
                             brushYellow, brushBlack)
            font.Dispose()
        End If

        ' Draw the result image
        If Not mResultImage Is Nothing Then
            ' The source rectangle is the top-left 128×128 pixels of the image. VGA draws it
            ' doubled to 256×256, and other displays draw it 1:1, centred in the area above the
            ' keypad.
            If GlobalData.Display.IsVga Then

                mBackGraphics.DrawImage(mResultImage, _
                                    New Rectangle( _
                                                    CInt((Me.Width - 256) / 2), _
                                                    CInt((Me.Height - Me.KeypadControl.Height - 256) / 2), _
                                                    256, 256 _
                                  ), _
                                    0, 0, 128, 128, _
                                    GraphicsUnit.Pixel, GlobalData.TransparentImageAttributes)
            Else

                mBackGraphics.DrawImage(mResultImage, _
                                    New Rectangle( _
                                                    CInt((Me.Width - 128) / 2), _
                                                    CInt((Me.Height - Me.KeypadControl.Height - 128) / 2), _
                                                    128, 128 _
                                  ), _
                                    0, 0, 128, 128, _
                                    GraphicsUnit.Pixel, GlobalData.TransparentImageAttributes)
            End If
        End If

    End Sub

    ' Describe the room contents as a string
    Private Function RoomString() As String
        ' Each coordinate is a single digit 0..7, so every occupied cell adds three characters in
        ' a fixed scan order. Equal strings therefore mean identical rooms; for example, cells
        ' (0,1,2) and (3,0,0) give "012300".
        Dim result As String = ""
        For i As Integer = 0 To 7
            For k As Integer = 0 To 7
                For j As Integer = 0 To 7
                    If RoomContents(i, k, j) = True Then
                        result &= i & k & j
                    End If
                Next
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' Descriptions of rooms already shown. It grows until ClearHistory empties it.
    ''' </summary>
    Dim mRoomHistory As New ArrayList

    ' Draw the text with an outline
    Private Sub DrawStringOffset(ByVal graphic As Graphics, ByVal text As String, ByVal Font As Font, _
                                        ByVal x As Integer, ByVal y As Integer, _
                                        ByVal brushText As Brush, ByVal brushBackground As Brush)

        ' Draws the text in the background brush at the four diagonal one-pixel offsets, then the
        ' real text on top, which gives it an outline.
        For i1 As Integer = -1 To 1 Step 2
            For j1 As Integer = -1 To 1 Step 2
                graphic.DrawString(text, Font, brushBackground, CSng(x + i1), CSng(y + j1))
            Next
        Next
        graphic.DrawString(text, Font, brushText, CSng(x), CSng(y))

    End Sub

#End Region

#Region " Keypad Button pressed: Set the answer "

    ''' <summary>
    ''' Only the first character of the tile value is inspected. Digits are appended, one decoded
    ''' marker clears the answer, and another decoded marker checks it. Every key press that is not
    ''' rejected redraws the room.
    ''' </summary>
    Private Sub KeypadButtonPressed(ByVal strInput As String) Handles KeypadControl.TileClicked
        Dim c As Char = strInput.Chars(0)

        If Char.IsDigit(c) Then
            ' Input is limited to two digits, so the answer stays in 0..99, which covers every
            ' maxBlocks value Generate passes.
            If strCurrentAnswer.Length >= 2 Then
                Exit Sub
            End If
            ' The key sound plays only when the sound setting equals the decoded flag value.
            If GlobalData.Settings.SoundOn = StringDecoder.Decode("MQA=") Then
                GlobalData.Sounds.playSound(GlobalData.KeySound)
            End If
            strCurrentAnswer = strCurrentAnswer & strInput
        ElseIf c = StringDecoder.Decode("QwA=") Then
            ' Reset the answer
            If GlobalData.Settings.SoundOn = StringDecoder.Decode("MQA=") Then
                GlobalData.Sounds.playSound(GlobalData.KeySound)
            End If
            strCurrentAnswer = ""
        ElseIf c = StringDecoder.Decode("RQA=") Then
            ' A check with nothing typed is ignored, and the timer is not started.
            If strCurrentAnswer.Length = 0 Then
                Exit Sub
            End If
            ' Check the answer
            If mRoomBlockCount = CInt(strCurrentAnswer) Then
                mResultImage = mImageOK
                If GlobalData.Settings.SoundOn = StringDecoder.Decode("MQA=") Then
                    GlobalData.Sounds.playSound(GlobalData.CorrectSound)
                End If
            Else
                mResultImage = mImageError
                If GlobalData.Settings.SoundOn = StringDecoder.Decode("MQA=") Then
                    GlobalData.Sounds.playSound(GlobalData.WrongSound)
                End If
            End If
            ' Clear the answer
            strCurrentAnswer = ""
            ' On some occasions, the generated shape may be the same as the previous
            ' shape and would generate the same answer. In this situation we would have
            ' a valid result due to the repetitive nature of the game.
            ' Thus, to eneusure that the user gets another chance, set a timer and
            ' start the next question only after a time delay
            ResultTimer.Interval = 200
            ' The result overlay stays for 200 ms, and only then does TimerReset report the result
            ' and clear it.
            ResultTimer.Enabled = True
        End If
        ' Redraws so the new answer text or result overlay appears.
        mRedrawRoom = True
        Me.Invalidate()
    End Sub

#End Region

#Region " Construct the room "

    ''' <summary>
    ''' Picks a target count, chooses a box size that holds it, and fills the box. It then removes
    ''' exposed blocks until the target remains and sometimes stands a flat shape up. Carving writes
    ''' the grid directly without updating the count, so the surviving blocks are reloaded through
    ''' ClearBlocks and AddBlock at the end.
    ''' </summary>
    Private Sub CreateRoom(ByVal solid As Boolean, ByVal minBlocks As Integer, ByVal maxBlocks As Integer, ByVal sideRemovals As Integer)
        ClearBlocks()
        Dim sizes As ArrayList
        Dim sizeX, sizeY, sizeZ As Integer
        Dim remaining, removed As ArrayList
        ' Number of blocks wanted
        Dim target As Integer = mRand.Next(minBlocks, maxBlocks + 1)
        ' Next(10) returns 0..9, so a solid request becomes flat one time in ten.
        If solid AndAlso mRand.Next(10) Mod 10 = 0 Then
            solid = False
        End If
        ' A flat box, with one side of 1 and the others at most 7, holds at most 49 blocks, so
        ' larger targets need a solid box. Limits of 64 or more also force a solid box, whatever
        ' the target.
        If minBlocks >= 64 Or maxBlocks >= 64 Or target > 49 Then
            solid = True
        End If

        ' Collect the box sizes that hold enough blocks
        sizes = New ArrayList
        Dim choice As Integer
        Dim volume As Integer
        Dim tolerance As Double = 1.5
        Dim a, b, c As Integer
        Dim accept As Boolean
        ' Lists boxes with sides a ≤ b ≤ c in 1..7 whose volume lies in [target,
        ' target×tolerance). Solid boxes need every side at least 2, and flat boxes need some side
        ' of 1. If none are found, the tolerance grows by half and the search repeats; for
        ' example, a solid target of 7 accepts only 2×2×2 = 8.
        Do
            For a = 1 To 7
                For b = a To 7
                    For c = b To 7
                        volume = c * b * a
                        If volume >= target And volume < target * tolerance Then
                            If solid Then
                                accept = Not (c = 1) And Not (b = 1) And Not (a = 1)
                            Else
                                accept = c = 1 Or b = 1 Or a = 1
                            End If
                            If accept Then
                                sizes.Add(c)
                                sizes.Add(b)
                                sizes.Add(a)
                            End If
                        End If
                    Next
                Next
            Next
            If sizes.Count <> 0 Then
                Exit Do
            End If
            tolerance *= 1.5
        Loop

        ' Pick one of the sizes and mix the order of its sides
        choice = mRand.Next(0, CInt(sizes.Count / 3))
        Dim i As Integer
        Dim first, second, swap As Integer
        ' Six random swaps within the chosen triple shuffle which axis gets which length, so the
        ' sorted search order does not fix the orientation. A swap of a position with itself
        ' changes nothing.
        For i = 0 To 5
            first = mRand.Next(3)
            second = mRand.Next(3)
            swap = CInt(sizes(choice * 3 + first))
            sizes(choice * 3 + first) = sizes(choice * 3 + second)
            sizes(choice * 3 + second) = swap
        Next
        sizeX = CInt(sizes(choice * 3 + 0))
        sizeY = CInt(sizes(choice * 3 + 1))
        sizeZ = CInt(sizes(choice * 3 + 2))
        ' volume tracks the current number of filled cells and counts down to the target.
        volume = sizeX * sizeY * sizeZ

        ' Fill the box
        remaining = New ArrayList
        removed = New ArrayList
        Dim x, y, z As Integer
        Dim block As BlockPosition
        ' Every cell of the box is filled and listed in remaining, the pool that removal
        ' candidates are drawn from.
        For z = 0 To sizeZ - 1
            For y = 0 To sizeY - 1
                For x = 0 To sizeX - 1
                    RoomContents(x, y, z) = True
                    block = New BlockPosition
                    block.X = x
                    block.Y = y
                    block.Z = z
                    remaining.Add(block)
                Next
            Next
        Next

        ' Take blocks away until the wanted number is left
        Dim anyBlock As Boolean
        Dim tries As Integer
        Dim candidate As BlockPosition = Nothing
        Dim index As Integer
        Dim openSides As Integer
        Dim nextToGap As Boolean
        Dim offset As Integer
        ' Each pass removes exactly one block from the grid and from remaining.
        While volume > target
            ' True with chance 1/(removed+1). It is always true for the first removal, when the
            ' modulus is 1, and becomes rarer later, so later removals mostly grow existing holes.
            anyBlock = mRand.Next() Mod (removed.Count + 1) = 0
            tries = 0
            Do
                ' Draws candidates until one has nothing above it and is open on both its +X and
                ' +Y sides. A block with only one open side is accepted while the sideRemovals
                ' budget lasts. Cells outside the box are empty, so the box's far faces count as
                ' open; in a 2×2×2 box, the top block (1,1,1) qualifies at once.
                Do
                    index = mRand.Next(remaining.Count)
                    candidate = CType(remaining(index), BlockPosition)
                    If Not RoomContents(candidate.X, candidate.Y, candidate.Z + 1) Then
                        openSides = 0
                        If Not RoomContents(candidate.X + 1, candidate.Y, candidate.Z) Then
                            openSides += 1
                        End If
                        If Not RoomContents(candidate.X, candidate.Y + 1, candidate.Z) Then
                            openSides += 1
                        End If
                        ' sideRemovals is passed by value, so spending the budget affects only
                        ' this call.
                        If openSides = 1 AndAlso sideRemovals > 0 Then
                            sideRemovals -= 1
                            Exit Do
                        End If
                        If openSides = 2 Then
                            Exit Do
                        End If
                    End If
                Loop
                If anyBlock Then
                    Exit Do
                End If
                ' Checks the six neighbours inside the box. Cells outside the box never count as a
                ' gap here, even though they are empty.
                nextToGap = False
                For offset = -1 To 1 Step 2
                    If candidate.X + offset >= 0 AndAlso candidate.X + offset < sizeX AndAlso _
                       candidate.Y >= 0 AndAlso candidate.Y < sizeY AndAlso _
                       candidate.Z >= 0 AndAlso candidate.Z < sizeZ AndAlso _
                       Not RoomContents(candidate.X + offset, candidate.Y, candidate.Z) Then
                        nextToGap = True
                        Exit For
                    End If
                    If candidate.X >= 0 AndAlso candidate.X < sizeX AndAlso _
                       candidate.Y + offset >= 0 AndAlso candidate.Y + offset < sizeY AndAlso _
                       candidate.Z >= 0 AndAlso candidate.Z < sizeZ AndAlso _
                       Not RoomContents(candidate.X, candidate.Y + offset, candidate.Z) Then
                        nextToGap = True
                        Exit For
                    End If
                    If candidate.X >= 0 AndAlso candidate.X < sizeX AndAlso _
                       candidate.Y >= 0 AndAlso candidate.Y < sizeY AndAlso _
                       candidate.Z + offset >= 0 AndAlso candidate.Z + offset < sizeZ AndAlso _
                       Not RoomContents(candidate.X, candidate.Y, candidate.Z + offset) Then
                        nextToGap = True
                        Exit For
                    End If
                Next
                If nextToGap Then
                    Exit Do
                End If
                tries += 1
                ' After more than 100 failed tries, anyBlock becomes true, so the next pass takes
                ' any candidate that meets the exposure rule.
                If tries > 100 Then
                    anyBlock = Not anyBlock
                End If
            Loop
            remaining.RemoveAt(index)
            ' removed only supplies the count used by the anyBlock odds.
            removed.Add(candidate)
            RoomContents(candidate.X, candidate.Y, candidate.Z) = False
            volume -= 1
        End While

        ' Sometimes stand a flat shape up and spread it out
        Dim minX, maxX, minY, maxY As Integer
        Dim scaleX, scaleY As Integer
        Dim dx, dy As Integer
        ' Applies one time in four to flat shapes. A shape that is one block thick in X or Y has
        ' its Z values moved into that axis, and then its X and Y extents are measured.
        ' BlockPosition is a class, so these assignments change the objects held in remaining.
        If (sizeX = 1 Or sizeY = 1 Or sizeZ = 1) AndAlso mRand.Next(4) = 0 Then
            minX = 10000
            maxX = -10000
            minY = 10000
            maxY = -10000
            For Each pos As BlockPosition In remaining
                If sizeX = 1 Then
                    pos.X = pos.Z
                    pos.Z = 1
                ElseIf sizeY = 1 Then
                    pos.Y = pos.Z
                    pos.Z = 1
                End If
                If pos.X < minX Then
                    minX = pos.X
                End If
                If pos.X > maxX Then
                    maxX = pos.X
                End If
                If pos.Y < minY Then
                    minY = pos.Y
                End If
                If pos.Y > maxY Then
                    maxY = pos.Y
                End If
            Next
            scaleX = 1
            If maxX - minX > 0 Then
                ' Largest spacing that keeps the spread span within 8 cells, capped at 3 and then
                ' chosen at random. For X from 0 to 2, it is 1 + 5\2 = 3, and the furthest block
                ' lands at X = 7 - 6 = 1.
                scaleX = 1 + (8 - (maxX - minX + 1)) \ (maxX - minX)
            End If
            If scaleX > 3 Then
                scaleX = 3
            End If
            scaleX = mRand.Next(1, scaleX + 1)
            scaleY = 1
            If maxY - minY > 0 Then
                scaleY = 1 + (8 - (maxY - minY + 1)) \ (maxY - minY)
            End If
            If scaleY > 3 Then
                scaleY = 3
            End If
            scaleY = mRand.Next(1, scaleY + 1)
            ' A vertical spacing of 2 becomes 1, so layers are either packed together or spaced 3
            ' apart.
            If scaleY = 2 Then
                scaleY = 1
            End If
            ' Places the first axis along a diagonal from X = 7, Y = 0 and turns the second axis
            ' into height, so the flat shape stands upright.
            For Each item As BlockPosition In remaining
                dx = item.X - minX
                dy = item.Y - minY
                item.X = 7 - dx * scaleX
                item.Y = dx * scaleX
                item.Z = dy * scaleY
            Next
        End If

        ' Put the blocks into the room
        ClearBlocks()
        ' Reloading through AddBlock rebuilds the extents and the block count for the final shape.
        For Each cube As BlockPosition In remaining
            AddBlock(cube.X, cube.Y, cube.Z)
        Next
    End Sub

    ''' <summary>
    ''' Makes up to 11 attempts. Each attempt builds a room from the level and stage limits and
    ''' compares its description with the history. The first unseen room is recorded and kept; if
    ''' every attempt repeats, the last room stays and is not recorded.
    ''' </summary>
    Public Sub Generate(ByVal nStage As Integer)
        Dim createNew As Boolean

        ' Get a new room
        Dim nRndIdx As Integer
        ' A level outside 1..5 or a stage outside 1..10 calls no CreateRoom, so the previous room
        ' is checked again unchanged.
        For nRndIdx = 0 To 10
            ' The parameters for generating the next room are created according to
            ' the level and stage progression.
            Select Case GlobalData.Game.Level
                ' Across levels, stages 1 and 2 ask for flat rooms and later stages ask for solid
                ' ones. The minimum rises by one per stage, the maximum is capped at 99, and the
                ' side-removal budget grows by one per level and again from stage 3.
                Case 1
                    Select Case nStage
                        Case 1
                            ' Level 1, Stage 1
                            CreateRoom(False, 2, 3, 0)
                        Case 2
                            ' Level 1, Stage 2
                            CreateRoom(False, 3, 5, 0)
                        Case 3
                            ' Level 1, Stage 3
                            CreateRoom(True, 4, 6, 1)
                        Case 4
                            CreateRoom(True, 5, 8, 1)
                        Case 5
                            CreateRoom(True, 6, 10, 1)
                        Case 6
                            CreateRoom(True, 7, 12, 1)
                        Case 7
                            CreateRoom(True, 8, 14, 1)
                        Case 8
                            CreateRoom(True, 9, 16, 1)
                        Case 9
                            CreateRoom(True, 10, 18, 1)
                        Case 10
                            CreateRoom(True, 11, 21, 1)
                    End Select
                Case 2
                    Select Case nStage
                        Case 1
                            CreateRoom(False, 12, 24, 1)
                        Case 2
                            CreateRoom(False, 13, 27, 1)
                        Case 3
                            CreateRoom(True, 14, 30, 2)
                        Case 4
                            CreateRoom(True, 15, 33, 2)
                        Case 5
                            CreateRoom(True, 16, 36, 2)
                        Case 6
                            CreateRoom(True, 17, 39, 2)
                        Case 7
                            CreateRoom(True, 18, 42, 2)
                        Case 8
                            CreateRoom(True, 19, 45, 2)
                        Case 9
                            CreateRoom(True, 20, 48, 2)
                        Case 10
                            CreateRoom(True, 21, 51, 2)
                    End Select
                Case 3
                    Select Case nStage
                        Case 1
                            CreateRoom(False, 22, 54, 2)
                        Case 2
                            CreateRoom(False, 23, 57, 2)
                        Case 3
                            CreateRoom(True, 24, 60, 3)
                        Case 4
                            CreateRoom(True, 25, 63, 3)
                        Case 5
                            CreateRoom(True, 26, 66, 3)
                        Case 6
                            CreateRoom(True, 27, 69, 3)
                        Case 7
                            CreateRoom(True, 28, 72, 3)
                        Case 8
                            CreateRoom(True, 29, 75, 3)
                        Case 9
                            CreateRoom(True, 30, 78, 3)
                        Case 10
                            CreateRoom(True, 31, 81, 3)
                    End Select
                Case 4
                    Select Case nStage
                        Case 1
                            ' maxBlocks here is 84, which is 64 or more, so CreateRoom builds a
                            ' solid box despite the False argument; the same holds for the next
                            ' two flat requests.
                            CreateRoom(False, 32, 84, 3)
                        Case 2
                            CreateRoom(False, 33, 87, 3)
                        Case 3
                            CreateRoom(True, 34, 90, 4)
                        Case 4
                            CreateRoom(True, 35, 93, 4)
                        Case 5
                            CreateRoom(True, 36, 96, 4)
                        Case 6
                            CreateRoom(True, 37, 99, 4)
                        Case 7
                            CreateRoom(True, 38, 99, 4)
                        Case 8
                            CreateRoom(True, 39, 99, 4)
                        Case 9
                            CreateRoom(True, 40, 99, 4)
                        Case 10
                            CreateRoom(True, 41, 99, 4)
                    End Select
                Case 5
                    Select Case nStage
                        Case 1
                            CreateRoom(False, 42, 99, 4)
                        Case 2
                            CreateRoom(False, 43, 99, 4)
                        Case 3
                            CreateRoom(True, 44, 99, 5)
                        Case 4
                            CreateRoom(True, 45, 99, 5)
                        Case 5
                            CreateRoom(True, 46, 99, 5)
                        Case 6
                            CreateRoom(True, 47, 99, 5)
                        Case 7
                            CreateRoom(True, 48, 99, 5)
                        Case 8
                            CreateRoom(True, 49, 99, 5)
                        Case 9
                            CreateRoom(True, 50, 99, 5)
                        Case 10
                            CreateRoom(True, 51, 99, 5)
                    End Select
            End Select

            ' Check that the room has not been generated before
            createNew = False
            Dim strRoomString As String = RoomString()
            Dim strExisting As String
            For Each strExisting In mRoomHistory
                If strExisting = strRoomString Then
                    createNew = True
                    Exit For
                End If
            Next
            If Not createNew Then
                ' Remember the new room
                mRoomHistory.Add(strRoomString)
                ' Only a room that is new gets recorded, and it ends the retry loop.
                Exit For
            End If
        Next
        ' Set the flag so that the room will redraw
        mRedrawRoom = True
        ' Redraws whatever room was last built, whether or not it was recorded.
        Me.Invalidate()

    End Sub

#End Region

#Region " Create Projection from set of bitmaps "

    ''' <summary>
    ''' Builds one block sprite from a top rhombus and two side faces, in an image of (2·cos+1) ×
    ''' (side+2·sin+1) pixels. For a side of 30 the steps are 27 and 13, the image is 55×57, and the
    ''' top face has corners (0,13), (27,0), (54,13) and (27,26).
    ''' </summary>
    Private Function CreateTwoSidedBlock(ByVal side As Integer, ByVal isTop As Boolean) As Image
        ' Create the faces that make up the projection of the box.

        Dim cos As Integer = CInt(side * Math.Cos(THETA))
        Dim sin As Integer = CInt(side * Math.Sin(THETA))

        'Create a new bitmap
        Dim oImage As New Bitmap((cos * 2) + 1, (side + (sin * 2) + 1))
        'Give a reference to the new graphics
        Dim g As Graphics = Graphics.FromImage(oImage)
        ' Make it transparent
        g.DrawImage(GlobalData.EmptyImage, -1, -1)

        ' Each array holds four corners in drawing order for FillPolygon and DrawPolygon.
        Dim pntsTop(3) As Point
        Dim pntsFront(3) As Point
        Dim pntsBack(3) As Point

        pntsTop(0).X = 0
        pntsTop(0).Y = sin
        pntsTop(1).X = cos
        pntsTop(1).Y = 0
        pntsTop(2).X = cos * 2
        pntsTop(2).Y = sin
        pntsTop(3).X = cos
        pntsTop(3).Y = sin * 2

        pntsFront(0).X = 0
        pntsFront(0).Y = sin
        pntsFront(1).X = cos
        pntsFront(1).Y = sin * 2
        pntsFront(2).X = cos
        pntsFront(2).Y = sin * 2 + side
        pntsFront(3).X = 0
        pntsFront(3).Y = sin + side

        pntsBack(0).X = cos
        pntsBack(0).Y = sin * 2
        pntsBack(1).X = cos * 2
        pntsBack(1).Y = sin
        pntsBack(2).X = cos * 2
        pntsBack(2).Y = sin + side
        pntsBack(3).X = cos
        pntsBack(3).Y = sin * 2 + side

        ' The top face gets the lightest shade, the left face a middle shade and the right face
        ' the darkest, from either the blue or the grey set.
        If (isTop) Then
            g.FillPolygon(brushBlue1, pntsTop)
            g.FillPolygon(brushBlue2, pntsFront)
            g.FillPolygon(brushBlue3, pntsBack)
        Else
            g.FillPolygon(brushWhite1, pntsTop)
            g.FillPolygon(brushWhite2, pntsFront)
            g.FillPolygon(brushWhite3, pntsBack)
        End If

        ' Draw the edges for crispness
        g.DrawPolygon(penBlack, pntsTop)
        ' Outlines are drawn after all fills so the edges stay on top.
        g.DrawPolygon(penBlack, pntsFront)
        g.DrawPolygon(penBlack, pntsBack)

        ' Dispose of the graphics
        g.Dispose()

        ' DrawRoom owns the returned image and disposes it when the block width changes.
        Return oImage
    End Function

#End Region

#Region " Utility functions "

    ''' <summary>
    ''' Stops a pending result, so AnswerChecked is not raised for the current check.
    ''' </summary>
    Public Sub DisableTimers()
        ResultTimer.Enabled = False
    End Sub

#End Region

    ' Position of a single block
    Private Class BlockPosition
        ''' <summary>
        ''' A class rather than a structure, so changing an item during For Each in CreateRoom
        ''' changes the entry held in remaining.
        ''' </summary>
        Public X As Integer
        Public Y As Integer
        Public Z As Integer
    End Class

End Class
End Namespace
