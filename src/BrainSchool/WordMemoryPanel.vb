' Runs a two-stage word memory game on a custom-drawn control. StartGame fills a grid of columns ×
' rows words from a pool, preferring words near a target length. Stage one shows the grid while a
' countdown runs. Stage two hides the grid and shows a letter keypad, so the player can type the
' words back; each guess is checked against the grid words. When stage two's time runs out,
' NextRound reports how many distinct words were typed correctly. All drawing goes into an
' off-screen bitmap, which Draw rebuilds whenever a state change sets m_bReload and calls
' Invalidate.
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports StringProtection
Imports GameCommon

Namespace BrainSchool
Public Class WordMemoryPanel
    Inherits Control

    ''' <summary>
    ''' Raised once per game, when stage two's time is over, with the number of distinct correct
    ''' words and the number of words shown.
    ''' </summary>
    Friend Event NextRound(ByVal nCorrectCount As Integer, ByVal nTotalCount As Integer)


    ''' <summary>
    ''' Hidden during stage one and shown in stage two; its LetterSelected event is handled by
    ''' keypad_Clicked.
    ''' </summary>
    Private WithEvents keypad As New LetterGrid.LetterGridControl
    ''' <summary>
    ''' One-shot timer that clears the typed word and its result 500 ms after a submit.
    ''' </summary>
    Private WithEvents ResultTimer As New Timer
    ''' <summary>
    ''' Ticks once a second to refresh the remaining time and to move from one stage to the next.
    ''' </summary>
    Private WithEvents CountdownTimer As New Timer

    ''' <summary>
    ''' AddWord rejects longer words, and typing stops accepting letters at this length.
    ''' </summary>
    Public Const MAX_WORD_LEN As Integer = 9

    Private strInputWord As String = ""
    Private imgCurrentResult As Image

    ''' <summary>
    ''' Buffer and its Graphics are disposed and recreated at the control's current size on every
    ''' Draw.
    ''' </summary>
    Private bmpBuffer As Image
    Private gBuffer As Graphics
    Private m_bReload As Boolean = True

    Private m_imgResultOK As Image
    Private m_imgResultError As Image

    ''' <summary>
    ''' Makes magenta pixels of the result images transparent when they are drawn.
    ''' </summary>
    Private m_attrGraySymbol As New ImageAttributes

    Private m_rand As New System.Random
    ''' <summary>
    ''' Only keys matter; values are Nothing, and Hashtable.Add throws on a duplicate word.
    ''' </summary>
    Private m_hashtableWordsUnused As New Hashtable
    Private m_hashtableWordsUsedInRound As New Hashtable
    ''' <summary>
    ''' Words of the current grid in row-major order: a word's index is row * m_nColumnCount +
    ''' column.
    ''' </summary>
    Private m_listWordsUsedInGame As New ArrayList
    ''' <summary>
    ''' Distinct correct words entered in this game; its Count goes into NextRound.
    ''' </summary>
    Private m_hashtableWordsInputed As New Hashtable

    Private m_nColumnCount As Integer = 2
    Private m_nRowCount As Integer = 8

    ''' <summary>
    ''' True while the word grid is shown, false once the keypad stage begins.
    ''' </summary>
    Private m_bFirstStage As Boolean

    ''' <summary>
    ''' TickCount in milliseconds when the current stage began.
    ''' </summary>
    Private m_lTickCountAtStart As Long
    ''' <summary>
    ''' Nothing forces Draw to fit a new font to the current words; StartGame resets it.
    ''' </summary>
    Private m_fontNormal As Font
    Private m_arrColumnWidth() As Integer
    Private m_nSimpleModeWordsWidth As Integer

    Private m_nRowHeight As Integer
    Private m_nStage1TotalSeconds As Integer
    Private m_nStage2TotalSeconds As Integer
    Private m_nGameLevel As Integer


    Private m_fontResult As New Font(StringDecoder.DecodeBase64("QwBvAHUAcgBpAGUAcgAgAE4AZQB3AA=="), 14, FontStyle.Bold)
    Private m_brushNormal As Brush = New SolidBrush(Color.FromArgb(2, 106, 202))
    Private strSystemMessage As String = ""

    Private m_clrSetBackground As Color = System.Drawing.Color.White

    ''' <summary>
    ''' Gives the keypad the panel's background colour and hosts it as a child control.
    ''' </summary>
    Public Sub New()
        m_attrGraySymbol.SetColorKey(Color.Magenta, Color.Magenta)
        keypad.SetFillColor(m_clrSetBackground)
        keypad.Visible = True
        Controls.Add(keypad)
    End Sub

    Public Sub SetImages(ByVal imgResultOK As Image, ByVal imgResultError As Image, ByVal imgKeypadEnter As Image, ByVal imgKeypadCancel As Image)
        m_imgResultOK = imgResultOK
        m_imgResultError = imgResultError
        keypad.SetImages(imgKeypadEnter, imgKeypadCancel)

        m_bReload = True
        Invalidate()
    End Sub
    ''' <summary>
    ''' The new grid size is used by the next StartGame, which picks exactly columns × rows words.
    ''' </summary>
    Public Sub SetWordCount(ByVal nColumnCount As Integer, ByVal nRowCount As Integer)
        m_nColumnCount = nColumnCount
        m_nRowCount = nRowCount

        m_listWordsUsedInGame.Clear()

        m_bReload = True
        Invalidate()
    End Sub
    ''' <summary>
    ''' StartGame overwrites both values from the level, so times set here hold only until the next
    ''' game starts.
    ''' </summary>
    Public Sub SetTime(ByVal nStage1Seconds As Integer, ByVal nStage2Seconds As Integer)
        m_nStage1TotalSeconds = nStage1Seconds
        m_nStage2TotalSeconds = nStage2Seconds
    End Sub

    ''' <summary>
    ''' Accepts words of 2 to MAX_WORD_LEN characters into the unused pool; other lengths and
    ''' duplicates throw.
    ''' </summary>
    Public Sub AddWord(ByVal strWord As String)
        If ((strWord.Length < 2) Or (strWord.Length > MAX_WORD_LEN)) Then
            Throw New Exception(StringDecoder.DecodeBase64("aQBuAHYAYQBsAGkAZAAgAHcAbwByAGQAIABsAGUAbgBnAHQAaAAgACgA") + strWord + StringDecoder.DecodeBase64("KQA="))
        End If

        m_hashtableWordsUnused.Add(strWord, Nothing)

    End Sub

    Public Sub ClearWords()
        m_hashtableWordsUsedInRound.Clear()
        m_hashtableWordsUnused.Clear()
    End Sub
    ''' <summary>
    ''' Reads one word per line into an emptied pool. A missing file leaves the pool empty. An
    ''' exception from a bad line is swallowed, so the words before it stay loaded and the rest of
    ''' the file is skipped.
    ''' </summary>
    Public Sub LoadWordsFromFile(ByVal strPathname As String)
        ClearWords()
        Try
            If (Not System.IO.File.Exists(strPathname)) Then Return

            Using fileWordSheet As IO.StreamReader = IO.File.OpenText(strPathname)
                While (True)
                    Dim strWord As String = fileWordSheet.ReadLine

                    If (strWord Is Nothing) Then Exit While

                    AddWord(strWord)
                End While

                fileWordSheet.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Levels 1 to 5 give each stage 120, 180, 240, 300 or 600 seconds and a target word length of
    ''' level + 3.
    ''' </summary>
    Public Sub StartGame(ByVal nLevel As Integer)
        If ((nLevel < 1) Or (nLevel > 5)) Then
            Throw New Exception(StringDecoder.DecodeBase64("aQBuAHYAYQBsAGkAZAAgAGwAZQB2AGUAbAA9AA==") + CStr(nLevel))
        End If


        Select Case nLevel
            Case 1
                m_nStage1TotalSeconds = 120
                m_nStage2TotalSeconds = 120
            Case 2
                m_nStage1TotalSeconds = 180
                m_nStage2TotalSeconds = 180
            Case 3
                m_nStage1TotalSeconds = 240
                m_nStage2TotalSeconds = 240
            Case 4
                m_nStage1TotalSeconds = 300
                m_nStage2TotalSeconds = 300
            Case 5
                m_nStage1TotalSeconds = 600
                m_nStage2TotalSeconds = 600
        End Select

        m_bFirstStage = True
        ' Cleared so the first-stage Draw fits a font to the newly chosen words.
        m_fontNormal = Nothing
        m_lTickCountAtStart = System.Environment.TickCount
        m_hashtableWordsInputed.Clear()

        CountdownTimer.Interval = 1000
        CountdownTimer.Enabled = True
        ResultTimer.Enabled = False

        Dim nIndex As Integer
        Dim nGameTotalWords As Integer
        While (True)
            ' For level 2 the target is 5, so words of 4, 5 and 6 letters qualify.
            Dim nTargetWordLen As Integer = nLevel + 3
            ' Three buckets: index 0 holds words one letter shorter than the target, 1 the target
            ' length, 2 one letter longer.
            Dim arrCanUsedWords(2) As ArrayList
            For nIndex = 0 To arrCanUsedWords.GetUpperBound(0)
                arrCanUsedWords(nIndex) = New ArrayList
            Next

            Dim enumWords As IDictionaryEnumerator = m_hashtableWordsUnused.GetEnumerator
            While (enumWords.MoveNext)
                Dim strWord As String = enumWords.Key
                If ((strWord.Length >= nTargetWordLen - 1) And (strWord.Length <= nTargetWordLen + 1)) Then
                    ' Bucket index is length - target + 1; with target 5, lengths 4, 5 and 6 go to
                    ' buckets 0, 1 and 2.
                    arrCanUsedWords(strWord.Length - nTargetWordLen + 1).Add(strWord)
                End If
            End While

            nGameTotalWords = m_nColumnCount * m_nRowCount
            m_listWordsUsedInGame.Clear()
            ' Buckets are drained at random, target length first, then shorter, then longer, until
            ' the grid is full. With 16 cells, 10 target words, 3 shorter and 8 longer words, the
            ' grid gets 10 + 3 + 3.
            For nIndex = 0 To 2
                Dim nWordLenIndex As Integer
                If (nIndex = 0) Then
                    nWordLenIndex = 1
                ElseIf (nIndex = 1) Then
                    nWordLenIndex = 0
                Else
                    nWordLenIndex = 2
                End If

                While ((arrCanUsedWords(nWordLenIndex).Count > 0) And (m_listWordsUsedInGame.Count < nGameTotalWords))
                    Dim nWordIndex As Integer = m_rand.Next(arrCanUsedWords(nWordLenIndex).Count)
                    Dim strWord As String = arrCanUsedWords(nWordLenIndex).Item(nWordIndex)
                    arrCanUsedWords(nWordLenIndex).RemoveAt(nWordIndex)
                    m_listWordsUsedInGame.Add(strWord)
                End While
            Next

            ' Use the current history
            If (m_listWordsUsedInGame.Count >= nGameTotalWords) Then Exit While

            ' Not enough unused words, so the words of earlier rounds go back into the pool and
            ' the selection is tried again. With none to give back, the pool can't fill the grid.
            If (m_hashtableWordsUsedInRound.Count = 0) Then Throw New Exception("too few words for level " & nLevel)
            ' ClearHistory empties the round history, so a second shortfall reaches the throw and
            ' the loop runs at most twice.
            ClearHistory()
        End While

        m_nGameLevel = nLevel
        ' Chosen words move from the unused pool into the round history, so the next StartGame
        ' prefers words not yet shown.
        For nIndex = 0 To nGameTotalWords - 1
            m_hashtableWordsUnused.Remove(m_listWordsUsedInGame.Item(nIndex))
            m_hashtableWordsUsedInRound.Add(m_listWordsUsedInGame.Item(nIndex), Nothing)
        Next

        m_bReload = True
        Invalidate()

    End Sub
    ''' <summary>
    ''' Returns every word of the round history to the unused pool and empties the history.
    ''' </summary>
    Public Sub ClearHistory()
        Dim enumWordsInRound As IDictionaryEnumerator = m_hashtableWordsUsedInRound.GetEnumerator()
        While (enumWordsInRound.MoveNext())
            m_hashtableWordsUnused.Add(enumWordsInRound.Key, enumWordsInRound.Value)
        End While

        m_hashtableWordsUsedInRound.Clear()
    End Sub

    ''' <summary>
    ''' Grid size plus four points per level; 16 words at level 3 give 16 + 12 = 28.
    ''' </summary>
    Public Function CalcRoomScores() As Integer
        Return m_listWordsUsedInGame.Count + m_nGameLevel * 4
    End Function

    ''' <summary>
    ''' The background is not erased, because OnPaint copies a bitmap the size of the whole control.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' Do nothing
    End Sub
    ''' <summary>
    ''' The buffer is rebuilt only when flagged or not yet created; otherwise the last frame is
    ''' copied as it is.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If ((m_bReload) Or (bmpBuffer Is Nothing)) Then
            Draw()
        End If

        e.Graphics.DrawImage(bmpBuffer, 0, 0)
    End Sub

    Private Sub WordMemoryPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Docks the keypad along the bottom edge at the height ScaleToRows returns for the panel's
        ' size.
        Dim nKeyPadHeight As Integer = keypad.ScaleToRows(Me.Width, Me.Height)
        keypad.Bounds = New Rectangle(0, Me.Height - nKeyPadHeight, Me.Width, nKeyPadHeight)
    End Sub

    ''' <summary>
    ''' The key's first character decides the action: a letter is appended, the key compared below
    ''' clears the word, and the next one submits it.
    ''' </summary>
    Private Sub keypad_Clicked(ByVal strKey As String) Handles keypad.LetterSelected
        Dim nKey As Char = strKey.Chars(0)
        If (Char.IsLetter(nKey)) Then
            If (strInputWord.Length < MAX_WORD_LEN) Then
                strInputWord += strKey
            Else
                ' A letter past MAX_WORD_LEN is ignored without a redraw.
                Exit Sub
            End If
        ElseIf (nKey = StringDecoder.DecodeBase64("PAA=")) Then
            strInputWord = ""
        ElseIf (nKey = StringDecoder.DecodeBase64("KgA=")) Then
            If (strInputWord.Length = 0) Then
                Exit Sub
            End If
            ' ArrayList.IndexOf compares with String.Equals, so a guess counts only if it matches
            ' exactly, case included.
            If (m_listWordsUsedInGame.IndexOf(strInputWord) >= 0) Then
                If (m_hashtableWordsInputed.Contains(strInputWord)) Then
                    ' Repeatedly entered
                    strSystemMessage = StringDecoder.DecodeBase64("QQBsAHIAZQBhAGQAeQAgAGUAbgB0AGUAcgBlAGQA")
                Else
                    imgCurrentResult = m_imgResultOK
                    If (gameSettings.SoundSwitch = StringDecoder.DecodeBase64("MQA=")) Then sndcnt.playSound(clickok)
                    m_hashtableWordsInputed.Add(strInputWord, Nothing)
                End If
            Else
                If (gameSettings.SoundSwitch = StringDecoder.DecodeBase64("MQA=")) Then sndcnt.playSound(clickerror)
                imgCurrentResult = m_imgResultError
            End If

            ' The result stays on screen for 500 ms, until ResultTimer_Tick clears it.
            ResultTimer.Interval = 500
            ResultTimer.Enabled = True
        End If
        m_bReload = True
        Invalidate()

    End Sub

    ''' <summary>
    ''' Disables itself first, so it fires once per submit, and then clears the word, image and
    ''' message for the next guess.
    ''' </summary>
    Private Sub ResultTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultTimer.Tick
        On Error Resume Next

        ResultTimer.Enabled = False
        strInputWord = ""
        imgCurrentResult = Nothing
        strSystemMessage = ""
        m_bReload = True
        Invalidate()
    End Sub

    Private Sub CountdownTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CountdownTimer.Tick
        If (m_bFirstStage) Then
            ' Stage one lasts m_nStage1TotalSeconds * 1000 ms; level 1 gives 120000 ms. Until then
            ' each tick only redraws the clock.
            If (System.Environment.TickCount() - m_lTickCountAtStart < m_nStage1TotalSeconds * 1000) Then
                m_bReload = True
                Invalidate()
                Exit Sub
            End If

            ' The stage clock restarts here, and the next Draw shows the keypad instead of the
            ' grid.
            m_bFirstStage = False
            m_lTickCountAtStart = System.Environment.TickCount()

            m_bReload = True
            Invalidate()
        Else
            If (System.Environment.TickCount() - m_lTickCountAtStart < m_nStage2TotalSeconds * 1000) Then
                m_bReload = True
                Invalidate()
                Exit Sub
            End If

            CountdownTimer.Enabled = False

            ' If 12 of 16 shown words were typed correctly, listeners receive (12, 16).
            RaiseEvent NextRound(m_hashtableWordsInputed.Count, m_listWordsUsedInGame.Count)
        End If

    End Sub

    ''' <summary>
    ''' Redraws the whole frame: in stage one the word grid with a fitted font, in stage two the
    ''' typed word with its result, and in both stages the seconds left.
    ''' </summary>
    Private Sub Draw()
        Dim SizeFeatureText As SizeF

        ' The flag is cleared before drawing, so any change made later schedules a fresh rebuild.
        m_bReload = False
        If (Not gBuffer Is Nothing) Then gBuffer.Dispose()
        If (Not bmpBuffer Is Nothing) Then bmpBuffer.Dispose()
        bmpBuffer = New Bitmap(Me.Width, Me.Height)
        gBuffer = System.Drawing.Graphics.FromImage(bmpBuffer)
        gBuffer.Clear(m_clrSetBackground)

        If (m_bFirstStage) Then
            keypad.Visible = False

            If (m_fontNormal Is Nothing) Then
                ' Font fitting starts at 11 pt and drops 1 pt on each GoTo retry, until every
                ' column fits the height and all columns plus gaps fit the width.
                Dim nTextHeight, nMaxColumnContentHeight, nMaxColumnHeaderHeight As Integer
                nTextHeight = 12
                ReDim m_arrColumnWidth(m_nColumnCount - 1)
Reinitialize:
                If (Not m_fontNormal Is Nothing) Then m_fontNormal.Dispose()

                nTextHeight -= 1
                m_fontNormal = New Font(StringDecoder.DecodeBase64("VABhAGgAbwBtAGEA"), nTextHeight, FontStyle.Bold)

                m_nSimpleModeWordsWidth = 0
                For nColumnIndex = 0 To m_nColumnCount - 1

                    nMaxColumnHeaderHeight = 0
                    nMaxColumnContentHeight = 0

                    For nRowIndex = 0 To m_nRowCount - 1
                        ' nMaxColumnHeaderHeight collects the widest word of the column; with 2
                        ' columns, row 3 of column 1 is item 7.
                        SizeFeatureText = gBuffer.MeasureString(CStr(m_listWordsUsedInGame.Item(nRowIndex * m_nColumnCount + nColumnIndex)), m_fontNormal)

                        If (SizeFeatureText.Width > nMaxColumnHeaderHeight) Then
                            nMaxColumnHeaderHeight = SizeFeatureText.Width
                        End If

                        nMaxColumnContentHeight += SizeFeatureText.Height
                    Next
                    ' The height measured for the last word reserves three more rows of margin
                    ' beyond the column's words.
                    If (nMaxColumnContentHeight + (SizeFeatureText.Height * 3) > Me.Height) Then
                        GoTo Reinitialize
                    End If

                    m_nSimpleModeWordsWidth += nMaxColumnHeaderHeight
                    If (m_nSimpleModeWordsWidth > Me.Width) Then
                        GoTo Reinitialize
                    End If

                    m_arrColumnWidth(nColumnIndex) = nMaxColumnHeaderHeight
                Next

                ' Requires at least 10 px before, between and after the columns; 2 columns need
                ' word widths + 30 within the width.
                If (m_nSimpleModeWordsWidth + (10 * (m_nColumnCount + 1)) > Me.Width) Then
                    GoTo Reinitialize
                End If

                m_nRowHeight = SizeFeatureText.Height
            End If

            ' The spare width is split evenly around the columns: width 300, words 200, 2 columns
            ' give 100 \ 3 = 33 px.
            Dim nHorzSpace As Integer = (Me.Width - m_nSimpleModeWordsWidth) \ (m_nColumnCount + 1)
            ' Vertical gap capped at one row height: height 400, rows 16 px, 8 rows give (400 −
            ' 176) \ 7 = 32, capped to 16.
            Dim nVertSpace As Integer = (Me.Height - (m_nRowHeight * (m_nRowCount + 3))) \ (m_nRowCount - 1)
            If (nVertSpace > m_nRowHeight) Then nVertSpace = m_nRowHeight

            ' Centres the row block below a one-row top margin; the example above gives 16 + (400
            ' − 16 − 128 − 112) / 2 = 88.
            Dim yPos As Integer = m_nRowHeight + (Me.Height - m_nRowHeight - (m_nRowCount * m_nRowHeight) - ((m_nRowCount - 1) * nVertSpace)) / 2
            For nRowIndex = 0 To m_nRowCount - 1

                Dim xPos As Integer = nHorzSpace
                For nColumnIndex = 0 To m_nColumnCount - 1
                    gBuffer.DrawString(CStr(m_listWordsUsedInGame.Item(nRowIndex * m_nColumnCount + nColumnIndex)), m_fontNormal, m_brushNormal, xPos, yPos)
                    xPos += m_arrColumnWidth(nColumnIndex) + nHorzSpace
                Next

                yPos += m_nRowHeight + nVertSpace
            Next
        Else
            keypad.Visible = True


            ' Nothing but the clock is drawn in stage two until a letter is typed; the result
            ' image and the message appear only beside a word.
            If (strInputWord.Length > 0) Then
                SizeFeatureText = gBuffer.MeasureString(strInputWord, m_fontResult)
                ' Centred within the area above the keypad.
                Dim xPos As Integer = (Me.Width - SizeFeatureText.Width) / 2
                Dim yPos As Integer = (Me.Height - keypad.Height - SizeFeatureText.Height) / 2
                gBuffer.DrawString(strInputWord, m_fontResult, m_brushNormal, xPos, yPos)

                If (Not imgCurrentResult Is Nothing) Then
                    ' Scales the image to the text height, keeping its aspect ratio: 22 px text
                    ' and a 44×44 image draw 22×22, placed 4 px right of the word.
                    Dim nFactor As Double = SizeFeatureText.Height / imgCurrentResult.Height
                    Dim nDrawWidth As Integer = imgCurrentResult.Width * nFactor
                    Dim nDrawHeight As Integer = imgCurrentResult.Height * nFactor

                    gBuffer.DrawImage(imgCurrentResult, New Rectangle(xPos + SizeFeatureText.Width + 4, yPos, nDrawWidth, nDrawHeight), 0, 0, imgCurrentResult.Width, imgCurrentResult.Height, System.Drawing.GraphicsUnit.Pixel, m_attrGraySymbol)
                End If

                If (strSystemMessage.Length > 0) Then
                    Dim SizeMessage As SizeF = gBuffer.MeasureString(strSystemMessage, m_fontNormal)
                    xPos = (Me.Width - SizeMessage.Width) / 2
                    gBuffer.DrawString(strSystemMessage, m_fontNormal, m_brushNormal, xPos, yPos + (SizeFeatureText.Height * 2))
                End If
            End If
        End If

        Dim nTotalSeconds As Integer
        If (m_bFirstStage) Then
            nTotalSeconds = m_nStage1TotalSeconds
        Else
            nTotalSeconds = m_nStage2TotalSeconds
        End If

        ' Whole elapsed seconds are subtracted: 120 s total and 45500 ms elapsed leave 75, which
        ' takes the minutes branch as 75 \ 60 = 1 and 75 Mod 60 = 15.
        nTotalSeconds = (nTotalSeconds) - ((System.Environment.TickCount() - m_lTickCountAtStart) \ 1000)

        timeLeft = nTotalSeconds

        Dim strTimeMessage As String
        If (nTotalSeconds < 60) Then
            strTimeMessage = CStr(nTotalSeconds) + StringDecoder.DecodeBase64("IABzAGUAYwAuAA==")
        Else
            strTimeMessage = CStr(nTotalSeconds \ 60) + StringDecoder.DecodeBase64("IABtAGkAbgAuACAA") + CStr(nTotalSeconds Mod 60) + StringDecoder.DecodeBase64("IABzAGUAYwAuAA==")
        End If

        frmClassRegister.DefInstance.Draw_StandardGameInfo()
    End Sub

    ''' <summary>
    ''' Stops both timers before disposing the keypad, so no tick runs against a disposed control.
    ''' </summary>
    Public Sub PrepareToClose()
        ResultTimer.Enabled = False
        CountdownTimer.Enabled = False
        keypad.Dispose()

    End Sub

    ''' <summary>
    ''' Cuts the current stage to one second, so the next countdown tick ends it if a second has
    ''' passed. In stage two it also sets gameover.
    ''' </summary>
    Public Sub UserIsReady()
        If (m_bFirstStage) Then
            m_nStage1TotalSeconds = 1
        Else
            gameover = True
            m_nStage2TotalSeconds = 1
        End If
    End Sub
End Class
End Namespace
