' Cuts a background sprite sheet and a digit sprite sheet into per-layout bitmaps held in form
' fields, draws the keypad's mode or selection marker, and clears the active cell. Each loader
' opens the sheet from the given path, falls back to an embedded resource if that throws, and
' crops fixed pixel rectangles whose sizes depend on screenShape: QVGA square, QVGA other, or full
' size. LoadBackgroundImages also colours the shared pens and brushes and pre-paints
' gridBackground, so those objects and gridBackground must already exist when it runs.
' LoadNumberImages fills 9 by 7 digit tables and two mark strips and sets transparentKey.
' ClearSelectedCell records an undo entry, then clears either the answer or the candidates of
' (activeCol, activeRow) and redraws.
Namespace BrainSchool
Partial Public Class frmKakuro
    Inherits GameForm(Of frmKakuro)

    ''' <summary>
    ''' Indexed (digit 1 to 9, sheet column 0 to 6); LoadNumberImages fills only those slots.
    ''' </summary>
    Private keypadDigitImages(,) As Image
    Private gridBackground As Image
    ''' <summary>
    ''' Square tile of 19, 27 or 53 px cut from the background sheet, depending on layout.
    ''' </summary>
    Private GqaOZGqaVr As Image
    ''' <summary>
    ''' Same sizes as GqaOZGqaVr, cut 86 px further right on the sheet in both QVGA layouts.
    ''' </summary>
    Private cboOYcboiN As Image
    Private redMarks As Image

    ''' <summary>
    ''' Square crop of 167, 237 or 480 px that is drawn once at (0,0) onto gridBackground.
    ''' </summary>
    Private boardImage As Image
    Private modeMark As Image

    ''' <summary>
    ''' Kept as a field after LoadBackgroundImages, still pointing at gridBackground.
    ''' </summary>
    Private backgroundGraphics As Graphics

    ''' <summary>
    ''' Assigned only on the resource fallback path. It is closed after imgc is disposed, because a
    ''' Bitmap built from a stream reads from it while in use.
    ''' </summary>
    Private resourceStream As System.IO.Stream
    Private resourceAssembly As System.Reflection.Assembly

    ''' <summary>
    ''' Brush and pen colours are set in LoadBackgroundImages from the shade fields, so these
    ''' objects must be created before it runs.
    ''' </summary>
    Private shade5Brush As SolidBrush
    Private whiteBrush As SolidBrush
    Private shade2Brush As SolidBrush
    Private shade4Pen As Pen
    Private shade3Pen As Pen
    Private shade2Pen As Pen
    Private shade1Pen As Pen

    ''' <summary>
    ''' Read only after SetPenColors calls, so the values used come from whichever call ran last:
    ''' shade1 to shade4 after SetPenColors(0), shade5 after SetPenColors(10).
    ''' </summary>
    Private shade1 As Color
    Private shade2 As Color
    Private shade3 As Color
    Private shade4 As Color
    Private shade5 As Color

    ''' <summary>
    ''' Field used as the outer loop counter in LoadNumberImages; after a completed loop it holds
    ''' 10.
    ''' </summary>
    Private digitIndex As Integer

    ''' <summary>
    ''' Any exception from opening d, such as a missing or unreadable file, switches to the embedded
    ''' resource instead.
    ''' </summary>
    Private Sub LoadBackgroundImages(ByVal d As String)

        '####################################################################################
        'pre-initialise the graphic images prior to starting up the game
        '####################################################################################

        Dim imgc As Bitmap
        Dim g As Graphics

        Try
            imgc = New Bitmap(d)
        Catch ex As Exception
            ' The stream is left in the field so it can be closed after cropping.
            resourceStream = resourceAssembly.GetManifestResourceStream( _
            StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AQgBhAGMAawBnAHIAbwB1AG4AZABTAGgAYQBkAGUAcwBPAGYAQgBsAHUAZQAuAGcAaQBmAA=="))
            imgc = New Bitmap(resourceStream)
        End Try

        ' Destination and source rectangles are the same size in every branch, so each crop is a
        ' 1:1 pixel copy with no scaling.
        If screenShape.QVGA Then

            If screenShape.Square Then
                boardImage = New Bitmap(167, 167)
                g = Graphics.FromImage(boardImage)
                ' Square QVGA board, for example, comes from sheet x 490 to 656 and y 247 to 413.
                g.DrawImage(imgc, New Rectangle(0, 0, 167, 167), New Rectangle(490, 247, 167, 167), GraphicsUnit.Pixel)

                GqaOZGqaVr = New Bitmap(19, 19)
                g = Graphics.FromImage(GqaOZGqaVr)
                g.DrawImage(imgc, New Rectangle(0, 0, 19, 19), New Rectangle(571, 519, 19, 19), GraphicsUnit.Pixel)

                cboOYcboiN = New Bitmap(19, 19)
                g = Graphics.FromImage(cboOYcboiN)
                g.DrawImage(imgc, New Rectangle(0, 0, 19, 19), New Rectangle(657, 519, 19, 19), GraphicsUnit.Pixel)

            Else
                boardImage = New Bitmap(237, 237)
                g = Graphics.FromImage(boardImage)
                g.DrawImage(imgc, New Rectangle(0, 0, 237, 237), New Rectangle(490, 0, 237, 237), GraphicsUnit.Pixel)

                GqaOZGqaVr = New Bitmap(27, 27)
                g = Graphics.FromImage(GqaOZGqaVr)
                g.DrawImage(imgc, New Rectangle(0, 0, 27, 27), New Rectangle(571, 490, 27, 27), GraphicsUnit.Pixel)

                cboOYcboiN = New Bitmap(27, 27)
                g = Graphics.FromImage(cboOYcboiN)
                g.DrawImage(imgc, New Rectangle(0, 0, 27, 27), New Rectangle(657, 490, 27, 27), GraphicsUnit.Pixel)

            End If

        Else
            ' The full-size board is the sheet's top-left 480 by 480 block, copied unchanged.
            boardImage = New Bitmap(480, 480)
            g = Graphics.FromImage(boardImage)
            g.DrawImage(imgc, New Rectangle(0, 0, 480, 480), New Rectangle(0, 0, 480, 480), GraphicsUnit.Pixel)

            GqaOZGqaVr = New Bitmap(53, 53)
            g = Graphics.FromImage(GqaOZGqaVr)
            g.DrawImage(imgc, New Rectangle(0, 0, 53, 53), New Rectangle(516, 490, 53, 53), GraphicsUnit.Pixel)

            cboOYcboiN = New Bitmap(53, 53)
            g = Graphics.FromImage(cboOYcboiN)
            g.DrawImage(imgc, New Rectangle(0, 0, 53, 53), New Rectangle(602, 490, 53, 53), GraphicsUnit.Pixel)
        End If
        ' imgc is disposed before the stream is closed, keeping the stream open for as long as the
        ' bitmap uses it.
        imgc.Dispose()
        If resourceStream IsNot Nothing Then resourceStream.Close()

        'pre-draw the main background to enable faster repainting during game
        If qoyNIqoym5() = False Then Exit Sub

        ' The order matters: shade1 to shade4 and shade2Brush are copied before SetPenColors(10)
        ' runs, and shade5 only after it.
        SetPenColors(0)
        shade1Pen.Color = shade1
        shade2Pen.Color = shade2
        shade3Pen.Color = shade3
        shade4Pen.Color = shade4
        shade2Brush.Color = shade2

        SetPenColors(10)
        shade5Brush.Color = shade5
        whiteBrush.Color = Color.White

        ' gridBackground must already be a bitmap at least as large as the filled area.
        backgroundGraphics = Graphics.FromImage(gridBackground)
        If screenShape.QVGA Then
            ' QVGA clears 240 by 240 even for the 167 px square board, so the area outside the
            ' board stays white.
            backgroundGraphics.FillRectangle(Imaging.AppState.WhiteBrush, 0, 0, 240, 240)
        Else
            backgroundGraphics.FillRectangle(Imaging.AppState.WhiteBrush, 0, 0, 480, 480)
        End If

        backgroundGraphics.DrawImage(boardImage, 0, 0)

    End Sub

    ''' <summary>
    ''' In candidate mode only the candidate image is drawn, and its x offset depends on the layout.
    ''' Otherwise a rectangle marks row chosenColour, which must be 1 to 6; any other value draws nothing.
    ''' </summary>
    Private Sub DrawSelectionMarker()
        If gameFlags.EditCandidateMode Then
            If screenShape.QVGA Then
                If screenShape.Square Then
                    ' The Case rectangles below start one or two pixels right of these offsets
                    ' (43, 61, 122), so they sit just inside the same column.
                    keypadGraphics.DrawImage(modeMark, 42, 0)
                Else
                    keypadGraphics.DrawImage(modeMark, 60, 0)
                End If
            Else
                keypadGraphics.DrawImage(modeMark, 120, 0)
            End If
            Exit Sub
        End If

        ' Row pitch is 7, 10 or 20 px per layout. For example, chosenColour = 3 in full size gives y = 2 +
        ' (3 - 1) * 20 = 42.
        Select Case chosenColour
            ' Each Case draws a 10x5, 16x8 or 32x17 box per layout; only y changes between cases.
            Case 1
                If screenShape.QVGA Then
                    If screenShape.Square Then
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 43, 1, 10, 5)
                    Else
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 61, 1, 16, 8)
                    End If
                Else
                    keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 122, 2, 32, 17)
                End If
            Case 2
                If screenShape.QVGA Then
                    If screenShape.Square Then
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 43, 8, 10, 5)
                    Else
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 61, 11, 16, 8)
                    End If
                Else
                    keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 122, 22, 32, 17)
                End If
            Case 3
                If screenShape.QVGA Then
                    If screenShape.Square Then
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 43, 15, 10, 5)
                    Else
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 61, 21, 16, 8)
                    End If
                Else
                    keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 122, 42, 32, 17)
                End If
            Case 4
                If screenShape.QVGA Then
                    If screenShape.Square Then
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 43, 22, 10, 5)
                    Else
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 61, 31, 16, 8)
                    End If
                Else
                    keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 122, 62, 32, 17)
                End If
            Case 5
                If screenShape.QVGA Then
                    If screenShape.Square Then
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 43, 29, 10, 5)
                    Else
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 61, 41, 16, 8)
                    End If
                Else
                    keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 122, 82, 32, 17)
                End If
            Case 6
                If screenShape.QVGA Then
                    If screenShape.Square Then
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 43, 36, 10, 5)
                    Else
                        keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 61, 51, 16, 8)
                    End If
                Else
                    keypadGraphics.DrawRectangle(Imaging.AppState.RedPen, 122, 102, 32, 17)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Uses the same path-then-embedded-resource fallback as LoadBackgroundImages.
    ''' </summary>
    Private Sub LoadNumberImages(ByVal d As String)

        '####################################################################################
        'pre-initialise the graphic images prior to starting up the game
        '####################################################################################


        Dim imgc As Bitmap
        ' Second index of the digit tables, 0 to 6, choosing the sheet column.
        Dim Xxa As Integer
        Dim g As Graphics
        Try
            imgc = New Bitmap(d)
        Catch ex As Exception
            resourceStream = resourceAssembly.GetManifestResourceStream( _
            StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ARgBvAHIAZQBnAHIAbwB1AG4AZABOAHUAbQBiAGUAcgBzAEEAcgBpAGEAbAAuAGcAaQBmAA=="))
            imgc = New Bitmap(resourceStream)
        End Try

        ' Pixel (1,1) of the sheet is used as both the low and high key, so only that exact colour
        ' becomes transparent when drawing with transparentKey. The key is set even if the check below exits
        ' early.
        transparentKey = New System.Drawing.Imaging.ImageAttributes
        transparentKey.SetColorKey(imgc.GetPixel(1, 1), imgc.GetPixel(1, 1))


        If qoyNIqoym5() = False Then Exit Sub

        If screenShape.QVGA Then
            If screenShape.Square Then

                ' Square QVGA cells are 17 px on an 18 px pitch, so 1 px gaps are skipped. For
                ' example, digit 3 in column 2 comes from x = 377 + 2 * 18 = 413 and y = 307 + 2 *
                ' 18 = 343.
                For digitIndex = 1 To 9
                    For Xxa = 0 To 6

                        digitImages(digitIndex, Xxa) = New Bitmap(17, 17)
                        g = Graphics.FromImage(digitImages(digitIndex, Xxa))
                        g.DrawImage(imgc, New Rectangle(0, 0, 17, 17), _
                         New Rectangle(377 + Xxa * 18, 307 + (digitIndex - 1) * 18, 17, 17), GraphicsUnit.Pixel)

                        ' In this layout, the keypad table gets exactly the same crop as
                        ' digitImages.
                        keypadDigitImages(digitIndex, Xxa) = New Bitmap(17, 17)
                        g = Graphics.FromImage(keypadDigitImages(digitIndex, Xxa))
                        g.DrawImage(imgc, New Rectangle(0, 0, 17, 17), _
                         New Rectangle(377 + Xxa * 18, 307 + (digitIndex - 1) * 18, 17, 17), GraphicsUnit.Pixel)

                    Next
                Next

                ' The blue and red strips lie one above the other on the sheet, at y 284 and 290.
                blueMarks = New Bitmap(53, 5)
                g = Graphics.FromImage(blueMarks)
                g.DrawImage(imgc, New Rectangle(0, 0, 53, 5), New Rectangle(455, 284, 53, 5), GraphicsUnit.Pixel)

                redMarks = New Bitmap(53, 5)
                g = Graphics.FromImage(redMarks)
                g.DrawImage(imgc, New Rectangle(0, 0, 53, 5), New Rectangle(455, 290, 53, 5), GraphicsUnit.Pixel)

            Else '"PocketPC (240*320)"

                ' Board digits here are 25 px on a 26 px pitch starting at y 1; for example, digit
                ' 9 in column 6 starts at (533, 209). Keypad digits stay the 17 px crops from the
                ' square layout's area.
                For digitIndex = 1 To 9
                    For Xxa = 0 To 6

                        digitImages(digitIndex, Xxa) = New Bitmap(25, 25)
                        g = Graphics.FromImage(digitImages(digitIndex, Xxa))
                        g.DrawImage(imgc, New Rectangle(0, 0, 25, 25), _
                         New Rectangle(377 + Xxa * 26, 1 + (digitIndex - 1) * 26, 25, 25), GraphicsUnit.Pixel)

                        keypadDigitImages(digitIndex, Xxa) = New Bitmap(17, 17)
                        g = Graphics.FromImage(keypadDigitImages(digitIndex, Xxa))
                        g.DrawImage(imgc, New Rectangle(0, 0, 17, 17), _
                         New Rectangle(377 + Xxa * 18, 307 + (digitIndex - 1) * 18, 17, 17), GraphicsUnit.Pixel)

                    Next
                Next

                ' Strips are 71 by 7, with red starting 8 px below blue.
                blueMarks = New Bitmap(71, 7)
                g = Graphics.FromImage(blueMarks)
                g.DrawImage(imgc, New Rectangle(0, 0, 71, 7), New Rectangle(377, 284, 71, 7), GraphicsUnit.Pixel)

                redMarks = New Bitmap(71, 7)
                g = Graphics.FromImage(redMarks)
                g.DrawImage(imgc, New Rectangle(0, 0, 71, 7), New Rectangle(377, 292, 71, 7), GraphicsUnit.Pixel)

            End If
        Else

            ' Full size uses 51 px cells on a 52 px pitch from (1,1); digit 9 in column 6 starts
            ' at (313, 417) and ends at x 363, y 467.
            For digitIndex = 1 To 9
                For Xxa = 0 To 6

                    digitImages(digitIndex, Xxa) = New Bitmap(51, 51)
                    g = Graphics.FromImage(digitImages(digitIndex, Xxa))
                    g.DrawImage(imgc, New Rectangle(0, 0, 51, 51), _
                     New Rectangle(1 + Xxa * 52, 1 + (digitIndex - 1) * 52, 51, 51), GraphicsUnit.Pixel)

                    keypadDigitImages(digitIndex, Xxa) = New Bitmap(51, 51)
                    g = Graphics.FromImage(keypadDigitImages(digitIndex, Xxa))
                    g.DrawImage(imgc, New Rectangle(0, 0, 51, 51), _
                     New Rectangle(1 + Xxa * 52, 1 + (digitIndex - 1) * 52, 51, 51), GraphicsUnit.Pixel)

                Next
            Next

            ' Strips are 116 by 12, with red starting 13 px below blue at y 260.
            blueMarks = New Bitmap(116, 12)
            g = Graphics.FromImage(blueMarks)
            g.DrawImage(imgc, New Rectangle(0, 0, 116, 12), New Rectangle(377, 247, 116, 12), GraphicsUnit.Pixel)


            redMarks = New Bitmap(116, 12)
            g = Graphics.FromImage(redMarks)
            g.DrawImage(imgc, New Rectangle(0, 0, 116, 12), New Rectangle(377, 260, 116, 12), GraphicsUnit.Pixel)

        End If
        ' As in LoadBackgroundImages, the bitmap is released before its source stream.
        imgc.Dispose()
        If resourceStream IsNot Nothing Then resourceStream.Close()

    End Sub

    ''' <summary>
    ''' The cell is addressed as (activeCol, activeRow), first index then second. Swapping them
    ''' clears a different cell.
    ''' </summary>
    Private Sub ClearSelectedCell()

        ' RecordUndo is called before anything changes, with a different decoded tag for each
        ' mode.
        If gameFlags.EditCandidateMode = False Then
            RecordUndo("", _
             StringDecoder.TextCodec.Decode("UwBUAEEATgBEAEEAUgBEAA=="))
            ' HideKeypad runs before the answer entries are zeroed.
            HideKeypad()
            ' Value and colour are both reset, so the cell is left with no answer and colour 0.
            cellValues(activeCol, activeRow) = 0
            cellColours(activeCol, activeRow) = 0
            RedrawBoard()
        Else
            RecordUndo("", _
             StringDecoder.TextCodec.Decode("QwBBAE4ARABJAEQAQQBUAEUA"))
            'Erase User Candidates
            candidateMarks(activeCol, activeRow, 1) = 0
            ' Only candidate slots 1 to 9 are cleared; the other cells' candidates are untouched.
            candidateMarks(activeCol, activeRow, 2) = 0
            candidateMarks(activeCol, activeRow, 3) = 0
            candidateMarks(activeCol, activeRow, 4) = 0
            candidateMarks(activeCol, activeRow, 5) = 0
            candidateMarks(activeCol, activeRow, 6) = 0
            candidateMarks(activeCol, activeRow, 7) = 0
            candidateMarks(activeCol, activeRow, 8) = 0
            candidateMarks(activeCol, activeRow, 9) = 0
            ' In candidate mode RedrawBoard is followed by three further calls, while answer mode
            ' calls only RedrawBoard.
            RedrawBoard()
            PaintKeypad()
            PresentKeypad()
            RefreshKeypad()

        End If

    End Sub

End Class
End Namespace
