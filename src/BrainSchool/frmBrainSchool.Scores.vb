' Draws the current pupil's score board on the form's drawing surface. It shows five rows, each
' with six counts beside six icons and a centred row total, then a bonus line and a large layered
' grand total near the top. Layout figures are chosen once from AppState.ScreenLayout. Each row
' then calls its own six counting functions on AppState.CurrentPupil, weights the results by the
' shared AppState.PointValues and adds them into one running total, and CalculateTotal adds the
' bonus at the end. Drawing goes through the form's _graphics, _textBrush and _images, and
' AppState.CardSize is overwritten as a scratch measurement throughout.
Imports Imaging

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Vertical distance from a row's top to its centred row label in the compact small-screen
    ''' layout, where rows are only 28 pixels apart.
    ''' </summary>
    Private Const CompactRowOffset As Integer = 15
    ''' <summary>
    ''' Right edge of the first count column in both small-screen layouts; with a 36-pixel step the
    ''' six columns end at 25, 61, 97, 133, 169 and 205.
    ''' </summary>
    Private Const StartX As Integer = 25

    ''' <summary>
    ''' Paints every row in a fixed top-to-bottom order, with y advancing by rowStep after each
    ''' row's label, so the bonus line lands wherever the fifth row leaves y. Nothing is drawn
    ''' unless _state.IsShown is True.
    ''' </summary>
    Private Sub DrawScores()
        ' Never assigned before use, so it starts at the Visual Basic default of 0 and collects
        ' the five row totals plus the bonus.
        Dim totalScore As Double
        Dim levelScore As Double
        Dim timeBonus As Double
        Dim scoreFont As System.Drawing.Font
        ' Horizontal distance between the right edges of neighbouring count columns.
        Dim columnStep As Integer
        Dim count1 As Integer
        ' Vertical distance between one row's top and the next; after the fifth row y sits where
        ' the bonus line is drawn.
        Dim rowStep As Integer
        Dim columnStart As Integer
        Dim y As Integer
        ' Distance below a row's top at which its centred total label is drawn.
        Dim labelOffset As Integer
        ' Small nudge that moves the first row's number down and that row's icons right of the
        ' column edge.
        Dim offset As Integer
        ' Baseline for the grand total, which is drawn near the top of the form rather than below
        ' the rows.
        Dim totalY As Integer
        ' count1 to count6 are reused by every row; each row overwrites all six before it weights
        ' or draws them.
        Dim count4 As Integer
        Dim count5 As Integer
        Dim count6 As Integer
        Dim count3 As Integer
        ' Horizontal cursor, reset to columnStart at the start of each row and advanced by
        ' columnStep after each column.
        Dim x As Integer
        Dim count2 As Integer
        Dim valueText As String
        Dim levelText As String
        Dim bonusText As String

        ' All drawing, measuring and scoring is skipped when the form is not marked as shown, so
        ' AppState.CardSize is left untouched in that case.
        If _state.IsShown = True Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor ' 要花點時間, 游標變更
            '========================================================================================================
            ' 基本資料初始化 Base Setting Data Initialization
            scoreFont = AppState.BoldText10Font ' scoreFont is Font (ScoreBoard Font)

            ' Large layout: rows start at y 74, 150, 226, 302 and 378, so the bonus line is drawn
            ' at 454. Column right edges are 50, 122, 194, 266, 338 and 410.
            If AppState.ScreenLayout.LargeScreen = True Then
                columnStart = 50 ' Score Size X
                y = 74 ' Score Layer Y start Position
                columnStep = 72 ' Column X step
                rowStep = 76 ' Different layer Y start Position
                offset = 4 ' Offset Point
                ' The row label offset follows CellSize here, while the small layouts use fixed
                ' pixel values.
                labelOffset = CellSize
                totalY = 5

            ElseIf AppState.ScreenLayout.SmallScreen = True Then
                ' If neither LargeScreen nor SmallScreen is True, none of these assignments run
                ' and every layout value stays 0, so all rows and labels are drawn on top of each
                ' other at the top edge.
                If AppState.ScreenLayout.SmallScreenDetailed = True Then
                    columnStart = StartX
                    ' Detailed small layout: rows start at 37, 75, 113, 151 and 189, and the bonus
                    ' line follows at 227.
                    y = 37
                    columnStep = 36
                    rowStep = 38
                    offset = 2
                    labelOffset = 20
                    totalY = 5
                Else
                    columnStart = StartX
                    ' Compact small layout: rows start at 28, 56, 84, 112 and 140, and the bonus
                    ' line follows at 168.
                    y = 28
                    columnStep = 36
                    rowStep = 28
                    offset = 2
                    labelOffset = CompactRowOffset
                    ' With -1 here the shadow and highlight copies of the total, drawn 2 and 4
                    ' pixels up, begin at -3 and -5, slightly above the top edge.
                    totalY = -1
                End If
            End If

            '========================================================================================================
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            '=== Calculate and Display Score Data Section ===
            count1 = CountMatchingSlotsAt1(AppState.CurrentPupil)
            ' First row: each of the six functions takes the same pupil and produces one column's
            ' count.
            count2 = CountMarksInSlot1(AppState.CurrentPupil)
            count3 = CountMatchesInPosition1(AppState.CurrentPupil)
            count4 = CountMatchesAtIndex1(AppState.CurrentPupil)
            count5 = CountMatchesInSlot1(AppState.CurrentPupil)
            count6 = CountMatchesAtIndex12(AppState.CurrentPupil)
            ' The six counts line up with the six PointValues and with Icon1 to Icon6 by position,
            ' so reordering any one of these breaks the pairing. For example, a count1 of 3 with
            ' BeginnerTime of 10 and a count2 of 1 with IntermediateTime of 5 (all other counts
            ' zero) gives a level score of 35.
            levelScore = count1 * AppState.PointValues.BeginnerTime + count2 * AppState.PointValues.IntermediateTime + count3 * _
                         AppState.PointValues.AdvancedTime + count4 * AppState.PointValues.ExpertTime + count5 * AppState.PointValues.MasterTime + count6 * _
                         AppState.PointValues.GrandMasterTime
            ' Adding instead of assigning lets the five rows and the bonus build one running sum.
            totalScore = totalScore + levelScore ' Score Total

            ' Each row's columns start again from the same left position, so the six columns line
            ' up vertically across all five rows.
            x = columnStart
            valueText = CStr(count1) ' Display Value to String Type
            ' Measuring first gives the text's width so that it can be right-aligned against x.
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            ' Drawing at x minus the width puts the number's right edge on x, so one-digit and
            ' two-digit counts end at the same place. In the large layout a count in the first
            ' column ends at 50 and its text starts 4 pixels below the row top.
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + offset)
            ' The icon starts just right of the column edge (at 54 in the large layout), so it
            ' sits beside the number instead of overlapping it.
            _graphics.DrawImage(_images.Icon1, x + offset, y)
            ' Moving x after each column keeps the six number and icon pairs evenly spaced; the
            ' value left after the sixth column is not read again.
            x = x + columnStep

            valueText = CStr(count2)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + offset)
            _graphics.DrawImage(_images.Icon2, x + offset, y)
            x = x + columnStep

            valueText = CStr(count3)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + offset)
            _graphics.DrawImage(_images.Icon3, x + offset, y)
            x = x + columnStep

            valueText = CStr(count4)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + offset)
            _graphics.DrawImage(_images.Icon4, x + offset, y)
            x = x + columnStep

            valueText = CStr(count5)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + offset)
            _graphics.DrawImage(_images.Icon5, x + offset, y)
            x = x + columnStep

            valueText = CStr(count6)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + offset)
            _graphics.DrawImage(_images.Icon6, x + offset, y)
            x = x + columnStep

            ' The label is a decoded text prefix followed by the row's weighted total as text;
            ' each row decodes its own prefix.
            levelText = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAAMQAgAD0AIAA=") + CStr(levelScore)
            AppState.CardSize = _graphics.MeasureString(levelText, scoreFont)
            ' Centring uses the form's Width, not the width of the drawing surface, so the label
            ' is centred on the whole form.
            _graphics.DrawString(levelText, scoreFont, _textBrush, (Me.Width - AppState.CardSize.Width) / 2, y + labelOffset)
            ' Advancing y here is the only thing that separates one row from the next.
            y = y + rowStep

            '------------------------------------------------------------------------ layer 2
            x = columnStart

            ' Second row: a different set of six counting functions is used, but the results feed
            ' the same column positions and point weights as the first row.
            count1 = CountMatchingSlotsAt2(AppState.CurrentPupil)
            count2 = CountMarksInSlot2(AppState.CurrentPupil)
            count3 = CountMatchesInPosition2(AppState.CurrentPupil)
            count4 = CountSlotTwoMatches(AppState.CurrentPupil)
            count5 = CountMatchesInSlot2(AppState.CurrentPupil)
            count6 = CountMatchesAtIndex2(AppState.CurrentPupil)
            ' The same six weights apply on every row, so changing one PointValues member changes
            ' that column's value in all five rows at once.
            levelScore = count1 * AppState.PointValues.BeginnerTime + count2 * AppState.PointValues.IntermediateTime + count3 * _
                         AppState.PointValues.AdvancedTime + count4 * AppState.PointValues.ExpertTime + count5 * AppState.PointValues.MasterTime + count6 * _
                         AppState.PointValues.GrandMasterTime
            totalScore = totalScore + levelScore ' Score Total

            valueText = CStr(count1)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            ' From this row on the number is nudged down by a fixed 2 pixels and the icon right by
            ' 2, whatever the value of offset.
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon1, x + 2, y)
            x = x + columnStep

            valueText = CStr(count2)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon2, x + 2, y)
            x = x + columnStep

            valueText = CStr(count3)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon3, x + 2, y)
            x = x + columnStep

            valueText = CStr(count4)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon4, x + 2, y)
            x = x + columnStep

            valueText = CStr(count5)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon5, x + 2, y)
            x = x + columnStep

            valueText = CStr(count6)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon6, x + 2, y)
            x = x + columnStep

            ' The row total is drawn only after all six columns are done, because it needs the
            ' finished levelScore.
            levelText = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAAMgAgAD0AIAA=") + CStr(levelScore)
            AppState.CardSize = _graphics.MeasureString(levelText, scoreFont)
            _graphics.DrawString(levelText, scoreFont, _textBrush, (Me.Width - AppState.CardSize.Width) / 2, y + labelOffset)
            ' After this step y points to the third row's top: 226 in the large layout, 113 in the
            ' detailed layout, 84 in the compact one.
            y = y + rowStep

            '------------------------------------------------------------------------ layer 3
            x = columnStart

            ' Third row: count5 and count6 come from their own functions, and their positions
            ' still pair them with Icon5 and Icon6.
            count1 = CountMatchingSlotsAt3(AppState.CurrentPupil)
            count2 = CountMarksInSlot3(AppState.CurrentPupil)
            count3 = CountMatchesInPosition3(AppState.CurrentPupil)
            count4 = CountSlotThreeMatches(AppState.CurrentPupil)
            count5 = CountSlotsAt3(AppState.CurrentPupil)
            count6 = CountMatchesAtIndex3(AppState.CurrentPupil)
            levelScore = count1 * AppState.PointValues.BeginnerTime + count2 * AppState.PointValues.IntermediateTime + count3 * _
                         AppState.PointValues.AdvancedTime + count4 * AppState.PointValues.ExpertTime + count5 * AppState.PointValues.MasterTime + count6 * _
                         AppState.PointValues.GrandMasterTime
            totalScore = totalScore + levelScore ' Score Total

            valueText = CStr(count1)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon1, x + 2, y)
            x = x + columnStep

            valueText = CStr(count2)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon2, x + 2, y)
            x = x + columnStep

            valueText = CStr(count3)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon3, x + 2, y)
            x = x + columnStep

            valueText = CStr(count4)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon4, x + 2, y)
            x = x + columnStep

            valueText = CStr(count5)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon5, x + 2, y)
            x = x + columnStep

            valueText = CStr(count6)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon6, x + 2, y)
            x = x + columnStep

            levelText = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAAMwAgAD0AIAA=") + CStr(levelScore)
            AppState.CardSize = _graphics.MeasureString(levelText, scoreFont)
            _graphics.DrawString(levelText, scoreFont, _textBrush, (Me.Width - AppState.CardSize.Width) / 2, y + labelOffset)
            y = y + rowStep

            '------------------------------------------------------------------------ layer 4
            x = columnStart

            ' Fourth row: this set uses CountMatchesAtIndex4 for the third column and
            ' CountSixthRowSlot4 for the sixth.
            count1 = CountMatchingSlotsAt4(AppState.CurrentPupil)
            count2 = CountMarksInSlot4(AppState.CurrentPupil)
            count3 = CountMatchesAtIndex4(AppState.CurrentPupil)
            ' Only the position in this list decides which icon and which weight a count gets, not
            ' the name of the function.
            count4 = CountSlotFourMatches(AppState.CurrentPupil)
            count5 = CountSlotsAt4(AppState.CurrentPupil)
            count6 = CountSixthRowSlot4(AppState.CurrentPupil)
            levelScore = count1 * AppState.PointValues.BeginnerTime + count2 * AppState.PointValues.IntermediateTime + count3 * _
                         AppState.PointValues.AdvancedTime + count4 * AppState.PointValues.ExpertTime + count5 * AppState.PointValues.MasterTime + count6 * _
                         AppState.PointValues.GrandMasterTime
            totalScore = totalScore + levelScore ' Score Total

            valueText = CStr(count1)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon1, x + 2, y)
            x = x + columnStep

            valueText = CStr(count2)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon2, x + 2, y)
            x = x + columnStep

            valueText = CStr(count3)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon3, x + 2, y)
            x = x + columnStep

            valueText = CStr(count4)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon4, x + 2, y)
            x = x + columnStep

            valueText = CStr(count5)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon5, x + 2, y)
            x = x + columnStep

            valueText = CStr(count6)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon6, x + 2, y)
            x = x + columnStep

            levelText = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAANAAgAD0AIAA=") + CStr(levelScore)
            AppState.CardSize = _graphics.MeasureString(levelText, scoreFont)
            _graphics.DrawString(levelText, scoreFont, _textBrush, (Me.Width - AppState.CardSize.Width) / 2, y + labelOffset)
            y = y + rowStep

            '------------------------------------------------------------------------ layer 5
            x = columnStart

            ' Fifth and last row; after its label, y has advanced past all five rows and marks
            ' where the bonus line goes.
            count1 = CountMatchingSlotsAt5(AppState.CurrentPupil)
            count2 = CountMarksInSlot5(AppState.CurrentPupil)
            count3 = CountMatchesInPosition5(AppState.CurrentPupil)
            ' In this row CountMatchesInSlot5 feeds the fourth column and is weighted by
            ' ExpertTime.
            count4 = CountMatchesInSlot5(AppState.CurrentPupil)
            count5 = CountSlotsAt5(AppState.CurrentPupil)
            count6 = CountSixthRowSlot5(AppState.CurrentPupil)
            levelScore = count1 * AppState.PointValues.BeginnerTime + count2 * AppState.PointValues.IntermediateTime + count3 * _
                         AppState.PointValues.AdvancedTime + count4 * AppState.PointValues.ExpertTime + count5 * AppState.PointValues.MasterTime + count6 * _
                         AppState.PointValues.GrandMasterTime
            totalScore = totalScore + levelScore ' Score Total

            valueText = CStr(count1)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon1, x + 2, y)
            x = x + columnStep

            valueText = CStr(count2)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon2, x + 2, y)
            x = x + columnStep

            valueText = CStr(count3)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon3, x + 2, y)
            x = x + columnStep

            valueText = CStr(count4)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon4, x + 2, y)
            x = x + columnStep

            valueText = CStr(count5)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon5, x + 2, y)
            x = x + columnStep

            valueText = CStr(count6)
            AppState.CardSize = _graphics.MeasureString(valueText, scoreFont)
            _graphics.DrawString(valueText, scoreFont, _textBrush, x - AppState.CardSize.Width, y + 2)
            _graphics.DrawImage(_images.Icon6, x + 2, y)
            x = x + columnStep

            ' Same label pattern as the earlier rows, with this row's own decoded prefix.
            levelText = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAANQAgAD0AIAA=") + CStr(levelScore)
            AppState.CardSize = _graphics.MeasureString(levelText, scoreFont)
            _graphics.DrawString(levelText, scoreFont, _textBrush, (Me.Width - AppState.CardSize.Width) / 2, y + labelOffset)
            y = y + rowStep

            ' Player Score Total Section 
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' The bonus is computed separately from the six weighted counts and is added only to
            ' the grand total, never to a row total.
            timeBonus = CalculateTotal(AppState.CurrentPupil)
            totalScore = totalScore + timeBonus
            '============================================================================================================
            ' Player Score Total
            bonusText = StringDecoder.TextCodec.Decode("KwAgAA==") + CStr(timeBonus) + StringDecoder.TextCodec.Decode("IABUAGkAbQBlACAAQgBvAG4AdQBzAA==")
            ' The bonus line is measured and drawn in the 14-point bold font, so its centring uses
            ' that font's width.
            AppState.CardSize = _graphics.MeasureString(bonusText, AppState.BoldText14Font)
            ' The bonus line sits at the y left by the last row's advance, directly below the five
            ' rows.
            _graphics.DrawString(bonusText, AppState.BoldText14Font, _textBrush, (Me.Width - AppState.CardSize.Width) / 2, y)
            '/////////////////////////////////////////////////////////////////////////////////////////////////////////////
            AppState.CardSize = _graphics.MeasureString(FormatScore(totalScore), AppState.BoldText20Font)
            ' The base copy of the total goes at totalY near the top, not below the bonus line; in
            ' the large layout that is y 5.
            _graphics.DrawString(FormatScore(totalScore), AppState.BoldText20Font, _textBrush, (Me.Width - AppState.CardSize.Width) / 2, totalY)
            ' Shadow Display Amount
            _graphics.DrawString(FormatScore(totalScore), AppState.BoldText20Font, _shadowBrush2, (Me.Width - AppState.CardSize.Width) / 2 - 2, totalY - 2)
            ' Drawn last and shifted 4 pixels up and left, the highlight copy lies on top. The two
            ' earlier copies show as offset layers behind it. After this line AppState.CardSize
            ' holds the size of the total text, which is what any later reader of it sees.
            _graphics.DrawString(FormatScore(totalScore), AppState.BoldText20Font, _highlightBrush, (Me.Width - AppState.CardSize.Width) / 2 - 4, totalY - 4)
        End If
    End Sub
End Class
End Namespace
