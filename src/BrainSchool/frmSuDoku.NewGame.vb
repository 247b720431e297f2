Namespace BrainSchool
Partial Public Class frmSuDoku
Inherits System.Windows.Forms.Form

    #Region " Declarations "

    Dim resourceAssembly As System.Reflection.Assembly ' Used to get the executing assembly
    Dim resourceStream As System.IO.Stream ' Used to open internal resources
    ''' <summary>
    ''' Indexed as (number 1-9, variant 0-6).
    ''' </summary>
    Dim digitImages As Image(,) ' Image array for cell number images
    Dim keypadDigitImages As Image(,) ' Image array for the second set of number images
    Dim sliderImage As Image ' slider area image
    Dim sliderThumb As Image ' slider thumb image

    Dim digitIndex As Integer ' Loop counter
    Dim vE58xvE5UJ As Integer
    Dim imm8yimm8Z As String()
    Dim bEq8zbEqKs As String()
    Dim V6g9AV6g2N As String()
    Dim jAw9BjAwV6 As String
    Dim Ssc9CSscOA As Integer
    Dim V939EV93o8 As String
    Dim qyQ9FqyQxM As String
    Dim S9S9GS9SWh As String
    Dim TJY9HTJYiX As Integer
    Dim OLM9IOLMG3 As Boolean
    Dim QkH9LQkHWv As Integer
    Dim loopIndex As Integer
    Dim yft9NyftPn As Integer
    Dim cRb9OcRbBh As Integer
    Dim DdT9PDdTUp As Integer
    Dim mh As Integer
    Dim CkC9RCkCBq As Integer
    Dim qwA9SqwA8v As Integer
    Dim cellTexts As String(,)
    Dim s579Ws57oT As Integer
    Dim LGr9XLGrOQ As Integer
    Dim S679YS67rl As Integer(,)
    Dim TDt9ZTDthV As Integer
    Dim jZe90jZego As Integer
    Dim pVd91pVdDo As String()
    Dim C0892C08Br As String()
    Dim CE893CE8WC As String()
    Dim mj As Integer()
    Dim DRS95DRSx9 As Integer
    Dim TKe96TKes8 As String(,,)
    Dim vVb97vVbYI As String(,)
    Dim Vit98VitZa As String(,)
    Dim Hyy99Hyyh1 As String(,)
    Dim d7x9cd7xON As String
    Dim ml As String
    Dim rCh9erChFa As String
#End Region

    ' <summary>
    ' Load the number images
    ' </summary>
    ' <param name="fileName">The image file</param>
    ' =============================================================================
    ' 
    Private Sub LoadSpriteSheet(ByVal fileName As String)

        Dim sourceImage As System.Drawing.Bitmap ' Source image
        Dim col As Integer ' Loop counter 
        Dim canvas As System.Drawing.Graphics ' used to crop the images

        ' Load the source image 
        Try
            ' Any failure to open the file falls back to the picture embedded in the assembly.
            sourceImage = New System.Drawing.Bitmap(fileName)
        Catch ex As Exception
            ' if the file is missing, use the embedded image 
            resourceStream = resourceAssembly.GetManifestResourceStream( _
             StringDecoder.TextCodec.Decode( _
               "QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ARgBvAHIAZQBnAHIAbwB1AG4AZABOAHUAbQBiAGUAcgBzAEEAcgBpAGEAbAAuAGcAaQBmAA==" _
               ))
            sourceImage = New System.Drawing.Bitmap(resourceStream)
        End Try

        ' When this returns False, nothing is cropped, and the number and slider images keep
        ' whatever they held before.
        If c636Gc63vI() = False Then Exit Sub

        ' used to handle transparency 
        transparentKey = New System.Drawing.Imaging.ImageAttributes()
        ' Every pixel matching the colour at (1,1) of the sheet becomes transparent wherever transparentKey is
        ' used, so that pixel must hold the background colour. The crops below are copied plainly,
        ' without transparentKey.
        transparentKey.SetColorKey(sourceImage.GetPixel(1, 1), _
            sourceImage.GetPixel(1, 1))

        ' Each screen size reads its pictures from its own place on the sheet. In every layout the
        ' pitch is one pixel more than the picture size, which leaves a one-pixel gap between
        ' pictures.
        If screenShape.QVGA Then ' QVGA Device 
            If screenShape.Square Then ' Square QVGA version 
                ' Break the image into numbers 
                For digitIndex = 1 To 9
                    ' Seven variants (0 to 6) for each number 1 to 9, so both arrays must already
                    ' allow indexes up to (9, 6).
                    For col = 0 To 6
                        ' the 307 below is the start of the shading that follows the number         
                        digitImages(digitIndex, col) = New Bitmap(17, 17)
                        canvas = Graphics.FromImage(digitImages(digitIndex, col))
                        ' Square QVGA uses 17x17 pictures at an 18-pixel pitch. For example,
                        ' number 3, variant 2 starts at (377 + 36, 307 + 36) = (413, 343).
                        canvas.DrawImage(sourceImage, New Rectangle(0, 0, 17, 17), _
                         New Rectangle(377 + col * 18, _
                           307 + (digitIndex - 1) * 18, 17, 17), _
                        GraphicsUnit.Pixel)
                        ' draw the same image into the second array 
                        keypadDigitImages(digitIndex, col) = New Bitmap(17, 17)
                        canvas = Graphics.FromImage(keypadDigitImages(digitIndex, col))
                        canvas.DrawImage(sourceImage, New Rectangle(0, 0, 17, 17), _
                        New Rectangle(377 + col * 18, _
                           307 + (digitIndex - 1) * 18, 17, 17), _
                        GraphicsUnit.Pixel)
                    Next
                Next

                ' slider images 
                ' Square QVGA 

                sliderImage = New System.Drawing.Bitmap(53, 5)
                canvas = Graphics.FromImage(sliderImage)
                ' The area strip starts 6 rows above the thumb strip at y = 290. Both are 53x5,
                ' and 26 + 27 = 53.
                canvas.DrawImage(sourceImage, New Rectangle(0, 0, 53, 5), _
                    New Rectangle(455, 290 - 6, 26 + 27, 5), _
                  GraphicsUnit.Pixel)

                sliderThumb = New Bitmap(53, 5)
                canvas = Graphics.FromImage(sliderThumb)
                canvas.DrawImage(sourceImage, New Rectangle(0, 0, 53, 5), _
                    New Rectangle(455, 290, 26 + 27, 5), _
                  GraphicsUnit.Pixel)
            Else
                ' QVGA 

                ' Break the image into numbers 
                For digitIndex = 1 To 9
                    For col = 0 To 6
                        digitImages(digitIndex, col) = New Bitmap(25, 25)
                        canvas = Graphics.FromImage(digitImages(digitIndex, col))
                        ' QVGA uses 25x25 pictures at a 26-pixel pitch from y = 1. For example,
                        ' number 2, variant 0 starts at (377, 27).
                        canvas.DrawImage(sourceImage, New Rectangle(0, 0, 25, 25), _
                        New Rectangle(377 + col * 26, _
                           1 + (digitIndex - 1) * 26, 25, 25), _
                        GraphicsUnit.Pixel)
                        ' the 307 below is the start of the shading that follows the number
                        keypadDigitImages(digitIndex, col) = New Bitmap(17, 17)
                        canvas = Graphics.FromImage(keypadDigitImages(digitIndex, col))
                        canvas.DrawImage(sourceImage, New Rectangle(0, 0, 17, 17), _
                        New Rectangle(377 + col * 18, _
                           307 + (digitIndex - 1) * 18, 17, 17), _
                        GraphicsUnit.Pixel)
                    Next
                Next

                ' slider images 
                ' QVGA 
                sliderImage = New System.Drawing.Bitmap(71, 7)
                canvas = Graphics.FromImage(sliderImage)
                ' The area strip covers y = 284 to 290, and the thumb strip starts at y = 292.
                canvas.DrawImage(sourceImage, New Rectangle(0, 0, 71, 7), _
                    New Rectangle(377, 290 - 6, 71, 7), _
                  GraphicsUnit.Pixel)
                sliderThumb = New Bitmap(71, 7)
                canvas = Graphics.FromImage(sliderThumb)
                canvas.DrawImage(sourceImage, New Rectangle(0, 0, 71, 7), _
                    New Rectangle(377, 292, 71, 7), _
                  GraphicsUnit.Pixel)
            End If
        Else
            ' VGA Device 

            ' Break the image into numbers 
            For digitIndex = 1 To 9
                For col = 0 To 6
                    digitImages(digitIndex, col) = New Bitmap(51, 51)
                    canvas = Graphics.FromImage(digitImages(digitIndex, col))
                    ' VGA uses 51x51 pictures at a 52-pixel pitch from (1, 1). For example, number
                    ' 9, variant 6 starts at (313, 417) and ends at (364, 468).
                    canvas.DrawImage(sourceImage, New Rectangle(0, 0, 51, 51), _
                        New Rectangle(1 + col * 52, _
                        1 + (digitIndex - 1) * 52, 51, 51), _
                        GraphicsUnit.Pixel)
                    ' draw the same image into the second array 
                    keypadDigitImages(digitIndex, col) = New Bitmap(51, 51)
                    canvas = Graphics.FromImage(keypadDigitImages(digitIndex, col))
                    canvas.DrawImage(sourceImage, New Rectangle(0, 0, 51, 51), _
                    New Rectangle(1 + col * 52, _
                       1 + (digitIndex - 1) * 52, 51, 51), _
                    GraphicsUnit.Pixel)
                Next
            Next

            ' slider images 
            ' VGA 
            sliderImage = New System.Drawing.Bitmap(116, 12)
            canvas = Graphics.FromImage(sliderImage)
            ' The slider strips are 116x12, with the area at y = 247 and the thumb 13 rows lower
            ' at y = 260.
            canvas.DrawImage(sourceImage, New Rectangle(0, 0, 116, 12), _
                New Rectangle(377, 247, 116, 12), _
              GraphicsUnit.Pixel)
            sliderThumb = New Bitmap(116, 12)
            canvas = Graphics.FromImage(sliderThumb)
            canvas.DrawImage(sourceImage, New Rectangle(0, 0, 116, 12), _
                New Rectangle(377, 260, 116, 12), _
              GraphicsUnit.Pixel)
        End If
        sourceImage.Dispose()
        If resourceStream IsNot Nothing Then resourceStream.Close()
    End Sub

    ' <summary>
    ' Performs the erase value action 
    ' </summary>
    ' =============================================================================
    ' 
    Private Sub EraseCell()

        If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode( _
          "MQA=") Then Imaging.AppState.LeftSpeaker.playSound( _
            Imaging.AppState.ClickSound)

        If Not gameFlags.EditCandidateMode Then

            ' Record the change, so it can be undone 
            RecordUndo("", StringDecoder.TextCodec.Decode( _
              "UwBUAEEATgBEAEEAUgBEAA=="))

            HideKeypad()

            ' Make the cell blank 
            cellValues(activeRow, activeCol) = 0
            cellColours(activeRow, activeCol) = 0
            RefreshSuDokuApplication()
        Else

            ' Record the change, so it can be undone 
            RecordUndo("", StringDecoder.TextCodec.Decode( _
              "QwBBAE4ARABJAEQAQQBUAEUA"))

            ' Clear the candidate notes of the cell 
            candidateMarks(activeRow, activeCol, 1) = 0
            candidateMarks(activeRow, activeCol, 2) = 0
            candidateMarks(activeRow, activeCol, 3) = 0
            candidateMarks(activeRow, activeCol, 4) = 0
            candidateMarks(activeRow, activeCol, 5) = 0
            candidateMarks(activeRow, activeCol, 6) = 0
            candidateMarks(activeRow, activeCol, 7) = 0
            candidateMarks(activeRow, activeCol, 8) = 0
            candidateMarks(activeRow, activeCol, 9) = 0

            RefreshSuDokuApplication()
            PaintKeypad()
            PresentKeypad()
            RefreshSuDokuApplication()
        End If
    End Sub

    ' <summary>
    ' Undo the last activity
    ' </summary>
    ' <param name="isForward">whether we are going backwards
    ' or forwards through our sequence or actions</param>
    ' =============================================================================
    ' 
    Private Sub StepUndo(ByVal isForward As Boolean)

        ' Position 1 is the floor. Undo only runs from position 2 upward, and at 1 or below it
        ' shows a message and leaves the board alone.
        If undoPosition > 1 Then

            If Imaging.AppState.ProgramOptions.SoundsEnabled = StringDecoder.TextCodec.Decode( _
                "MQA=") Then Imaging.AppState.LeftSpeaker.playSound( _
                    Imaging.AppState.ClickSound)

            ' The position is moved back before undoSteps is read, so the entry restored is the one below
            ' the current position.
            undoPosition = undoPosition - 1
        Else
            ' The property is set before the message box and set again after it, so the first
            ' value only holds while the box is open.
            Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode( _
            "bQBzAGcAYgBvAHgA")
            MsgBox(StringDecoder.TextCodec.Decode( _
             "TgBvAHQAaABpAG4AZwAgAHQAbwAgAHUAbgBkAG8ALgA="), MsgBoxStyle.Exclamation, _
              StringDecoder.TextCodec.Decode( _
                "VQBuAGQAbwA="))
            Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode( _
            "dQBuAGsAbgBvAHcAbgA=")
            Exit Sub
        End If
        ' This stays True until the restore and redraw below are done.
        undoInProgress = True 'mark that we are moving thru undos for 
        'the time being 

        Dim row As Integer, col As Integer
        Dim undoType As String = undoSteps(undoPosition).uType
        Select Case undoType
            Case StringDecoder.TextCodec.Decode( _
            "QQBMAEwA") ' restore the whole puzzle 
                For row = 1 To 9
                    For col = 1 To 9
                        ' Each snapshot string holds one digit per cell, in row order. The cell at
                        ' (row, col) is character col + (row - 1) * 9; for example row 3, col 5
                        ' reads character 23. A string shorter than 81 characters gives Mid an
                        ' empty string, and CInt then fails.
                        cellValues(row, col) = _
                          CInt(Mid(undoSteps(undoPosition).Cells, _
                           col + ((row - 1) * 9), 1))
                        cellColours(row, col) = _
                         CInt(Mid(undoSteps(undoPosition).Colors, _
                        col + ((row - 1) * 9), 1))
                        solutionGrid(row, col) = _
                          CInt(Mid(undoSteps(undoPosition).Original, _
                         col + ((row - 1) * 9), 1))
                        givenCells(row, col) = _
                                           CInt(Mid(undoSteps(undoPosition).Fixed, _
                                         col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 1) = _
                                                                   CInt(Mid(undoSteps(undoPosition).Work1, _
                                         col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 2) = _
                                                                   CInt(Mid(undoSteps(undoPosition).Work2, _
                                         col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 3) = _
                                                                   CInt(Mid(undoSteps(undoPosition).Work3, _
                                         col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 4) = _
                                                                   CInt(Mid(undoSteps(undoPosition).Work4, _
                                         col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 5) = _
                                                                   CInt(Mid(undoSteps(undoPosition).Work5, _
                                         col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 6) = _
                                                                   CInt(Mid(undoSteps(undoPosition).Work6, _
                                         col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 7) = _
                                                                   CInt(Mid(undoSteps(undoPosition).Work7, _
                                         col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 8) = _
                                                                   CInt(Mid(undoSteps(undoPosition).Work8, _
                                         col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 9) = _
                                                                   CInt(Mid(undoSteps(undoPosition).Work9, _
                                         col + ((row - 1) * 9), 1))
                    Next
                Next
            ' This restores values and colours only. Original and fixed cells and notes are left
            ' as they are.
            Case StringDecoder.TextCodec.Decode( _
            "UwBUAEEATgBEAEEAUgBEAA==") ' restore the cell values and colors 
                For row = 1 To 9
                    For col = 1 To 9
                        cellValues(row, col) = _
                          CInt(Mid(undoSteps(undoPosition).Cells, _
                           col + ((row - 1) * 9), 1))
                        cellColours(row, col) = _
                         CInt(Mid(undoSteps(undoPosition).Colors, _
                        col + ((row - 1) * 9), 1))
                    Next
                Next
            Case StringDecoder.TextCodec.Decode( _
            "QwBBAE4ARABJAEQAQQBUAEUA") ' restore the candidate notes 
                For row = 1 To 9
                    For col = 1 To 9
                        candidateMarks(row, col, 1) = _
                                   CInt(Mid(undoSteps(undoPosition).Work1, _
                                                     col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 2) = _
                                                   CInt(Mid(undoSteps(undoPosition).Work2, _
                                                                     col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 3) = _
                                   CInt(Mid(undoSteps(undoPosition).Work3, _
                                                     col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 4) = _
                                                   CInt(Mid(undoSteps(undoPosition).Work4, _
                                                                     col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 5) = _
                                   CInt(Mid(undoSteps(undoPosition).Work5, _
                                                     col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 6) = _
                                                   CInt(Mid(undoSteps(undoPosition).Work6, _
                                                                     col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 7) = _
                                   CInt(Mid(undoSteps(undoPosition).Work7, _
                                                     col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 8) = _
                                                   CInt(Mid(undoSteps(undoPosition).Work8, _
                                                                     col + ((row - 1) * 9), 1))
                        candidateMarks(row, col, 9) = _
                                   CInt(Mid(undoSteps(undoPosition).Work9, _
                                                     col + ((row - 1) * 9), 1))
                    Next
                Next
            Case Else
                Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode( _
                            "bQBzAGcAYgBvAHgA")
                MsgBox(StringDecoder.TextCodec.Decode( _
                "RQBSAFIATwBSACAAVQBuAGQAbwBNAG8AdgBlAA=="), MsgBoxStyle.OkOnly)
                Imaging.AppState.MessageState.Status = StringDecoder.TextCodec.Decode( _
                                            "dQBuAGsAbgBvAHcAbgA=")
        End Select


        RefreshSuDokuApplication()
        writingSlotFlag = True
        writingSlotFlag = False
        undoInProgress = False 'mark that we are no longer in undo redo mode
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUndo.Click
        timRandom.Enabled = True
        ' The flag stays set for the redraw and the undo, which stops StartNewGame from starting a new game
        ' meanwhile.
        boardBusy = True
        picNewKeypad.Visible = False
        RefreshSuDokuApplication()
        StepUndo(True)
        boardBusy = False
    End Sub

    ' =============================================================================
    ' 
    Private Sub NewGame()
        RestartAtLevel()
    End Sub

    ' <summary>
    ' Starts a new game at the selected level 
    ' </summary>
    ' <param name="level">The selected level</param>
    ' =============================================================================
    ' 
    Private Sub StartNewGame(ByVal level As Integer)

        ResetUndo()

        ' New-game requests are ignored while boardBusy is set. The undo handler sets it as well,
        ' so a new game cannot start in the middle of an undo. ResetUndo above runs even when the
        ' request is ignored.
        If boardBusy = True Then Exit Sub

        boardBusy = True

        ' Store the selected level 
        gameFlags.LevelSelected = level

        ' Set the current mouse cursor to a wait cursor 
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ClearCellColours()

        ClearCandidateMarks()

        Randomize()
        ' Rnd() is in [0, 1), and CInt rounds to the nearest whole number. This gives 1 to 9,
        ' where 1 and 9 each get half the share of the others. For example, Rnd() = 0.95 gives
        ' 8.6, which becomes 9. The lines below work the same way, giving 1 to 50 and 1 to 5.
        swapDigitA = CInt(1 + Rnd() * 8)
        swapDigitB = CInt(1 + Rnd() * 8)
        drawnPuzzle = CInt(1 + Rnd() * (MAX_PUZZLES - 1))
        drawnTransform = CInt(1 + Rnd() * 4)

        ' This ReDims cellTexts and problemCells, so it must run before CopyCellValues(), which writes into them.
        ResetSolverState()

        GeneratePuzzle()

        CopyCellValues()

        SolvePuzzle()

        MaskPuzzle()

        RefreshSuDokuApplication()

        ' Turn the mouse cursor back 
        System.Windows.Forms.Cursor.Current = Cursors.Default

        boardBusy = False

        ' Let the subroutines know we wanted a new game 
        gameAvailable = True
    End Sub

    ' <summary>
    ' Handles the initialization of miscellaneous variables 
    ' </summary>
    ' =============================================================================
    ' 
    Private Sub ResetSolverState()

        vE58xvE5UJ = 0

        ' ReDim drops the old contents. Indexes run 1 to 9, and element 0 is never filled.
        ReDim imm8yimm8Z(9)
        ReDim bEq8zbEqKs(9)
        ReDim V6g9AV6g2N(9)

        jAw9BjAwV6 = ""

        Ssc9CSscOA = 0

        V939EV93o8 = ""

        qyQ9FqyQxM = "" ' string

        S9S9GS9SWh = ""

        TJY9HTJYiX = 0

        OLM9IOLMG3 = False

        QkH9LQkHWv = 0

        loopIndex = 0

        yft9NyftPn = 0

        cRb9OcRbBh = 0

        DdT9PDdTUp = 0

        mh = 0

        CkC9RCkCBq = 0

        qwA9SqwA8v = 0

        ReDim cellTexts(9, 9)

        ReDim problemCells(9, 9)

        s579Ws57oT = 0

        LGr9XLGrOQ = 0

        ReDim S679YS67rl(9, 9)

        jZe90jZego = 81

        ReDim pVd91pVdDo(9)

        ReDim C0892C08Br(9)

        ReDim CE893CE8WC(9)

        ReDim mj(9)

        DRS95DRSx9 = 0

        ReDim TKe96TKes8(9, 9, 50)

        ReDim vVb97vVbYI(9, 50)

        ReDim Vit98VitZa(9, 50)

        ReDim Hyy99Hyyh1(9, 50)

        d7x9cd7xON = ""

        ml = ""

        rCh9erChFa = ""

        ' loopIndex is reset to 0 above and reused here as the loop counter. It ends at 10.
        loopIndex = 1
        Do Until loopIndex > 9
            imm8yimm8Z(loopIndex) = _
            StringDecoder.TextCodec.Decode( _
            "MQAyADMANAA1ADYANwA4ADkA")
            loopIndex = loopIndex + 1
        Loop

        loopIndex = 1
        Do Until loopIndex > 9
            bEq8zbEqKs(loopIndex) = _
                StringDecoder.TextCodec.Decode( _
                "MQAyADMANAA1ADYANwA4ADkA")
            loopIndex = loopIndex + 1
        Loop

        loopIndex = 1
        Do Until loopIndex > 9
            V6g9AV6g2N(loopIndex) = _
            StringDecoder.TextCodec.Decode( _
            "MQAyADMANAA1ADYANwA4ADkA")
            loopIndex = loopIndex + 1
        Loop

        TDt9ZTDthV = 0
    End Sub

    ' Copy the current cell values into the value arrays 
    Private Sub CopyCellValues()
        Dim col As Integer
        Dim row As Integer
        For row = 1 To 9
            For col = 1 To 9
                ' Set the current value, which may be zero 
                Select Case cellValues(row, col)
                    ' An empty cell is stored as the string below rather than "0".
                    Case 0
                        cellTexts(row, col) = _
                          StringDecoder.TextCodec.Decode( _
                          "LQA=")
                    Case Else
                        cellTexts(row, col) = _
                           CStr(cellValues(row, col))
                End Select

                ' Duplicate the current value in the second array 
                problemCells(row, col) = _
                    cellTexts(row, col)
            Next
        Next
    End Sub
End Class
End Namespace
