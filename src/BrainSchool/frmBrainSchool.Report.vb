' Draws a score report for the current pupil onto the form's _graphics surface: six stacked rows,
' each showing a count, an icon and that count times a per-row point value, then a centred
' time-bonus line and a layered grand total near the top. Layout constants are chosen once from
' AppState.ScreenLayout, and rowTop advances by rowHeight after every row so the rows stack down
' the form. totalScore sums the six row scores and the bonus from CalculateTotal before the total
' is formatted and drawn. AppState.CardSize is reused for each text measurement, so after the call
' it holds the size of the last string measured.
Option Strict Off
Option Explicit On
Imports Imaging

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region "Members"
    ''' <summary>
    ''' Brush for the middle layer of the three-layer grand total, drawn 2 pixels up and left of the
    ''' base text.
    ''' </summary>
    Private _shadowBrush2 As System.Drawing.SolidBrush
    ''' <summary>
    ''' Brush for the top layer of the grand total, offset 4 pixels up and left; it is painted last,
    ''' so it covers the other two where they overlap.
    ''' </summary>
    Private _highlightBrush As System.Drawing.SolidBrush
#End Region

    ''' <summary>
    ''' Draws only when _state.ShowScore is set, and only onto the existing _graphics surface, which
    ''' it neither clears nor disposes.
    ''' </summary>
    Private Sub DrawReport()
        Dim rowScore As Double

        Dim timeBonus As Double
        ' A Double local that starts at 0 and gathers each row score and then the time bonus.
        Dim totalScore As Double
        Dim rowHeight As Integer
        Dim textFont As Font

        Dim totalTop As Integer

        Dim rowCount As Integer
        Dim countText As String
        Dim scoreText As String
        Dim bonusText As String

        Dim textOffset As Integer
        Dim scoreOffset As Integer
        Dim iconLeft As Integer
        Dim rowTop As Integer


        If _state.ShowScore Then
            ' The large layout uses the full icon at x 160 and rows 68 pixels apart from y 74, so
            ' after six rows the bonus line falls at 74 + 6*68 = 482.
            If (AppState.ScreenLayout.LargeScreen) Then
                textFont = AppState.BoldText16Font
                iconLeft = 160
                rowTop = 74
                rowHeight = 68
                textOffset = 8
                scoreOffset = 60
                totalTop = 5
            Else
                If (AppState.ScreenLayout.SmallScreen) Then
                    If (AppState.ScreenLayout.SmallScreenDetailed) Then
                        ' The detailed small layout is exactly half the large one in every spacing
                        ' value, giving rows at y 37, 71, 105 and so on, with the same 16-point
                        ' font and totalTop.
                        textFont = AppState.BoldText16Font
                        iconLeft = 80
                        rowTop = 37
                        rowHeight = 34
                        textOffset = 4
                        scoreOffset = 30
                        totalTop = 5
                    Else
                        ' The compact layout uses the 12-point font and 22-pixel rows from y 32,
                        ' so the bonus line falls at 32 + 6*22 = 164; totalTop of -1 puts the
                        ' highlight copy of the total at y -5.
                        textFont = AppState.BoldText12Font
                        iconLeft = 76
                        rowTop = 32
                        rowHeight = 22
                        textOffset = 4
                        scoreOffset = 30
                        totalTop = -1
                    End If
                End If
            End If

            ' The wait cursor covers the six counting passes over the pupil and the drawing of the
            ' rows; it is reset only after the last row, before the bonus is computed.
            Cursor.Current = Cursors.WaitCursor

            ' Each row's count is reset and then built as the sum of five per-position counts, all
            ' taken over AppState.CurrentPupil.
            rowCount = 0

            rowCount += CountMatchingSlotsAt5(AppState.CurrentPupil)
            rowCount += CountMatchingSlotsAt4(AppState.CurrentPupil)
            rowCount += CountMatchingSlotsAt3(AppState.CurrentPupil)
            rowCount += CountMatchingSlotsAt2(AppState.CurrentPupil)
            rowCount += CountMatchingSlotsAt1(AppState.CurrentPupil)

            ' The row score is the count times this row's point value, e.g. 7 matches at a
            ' BeginnerTime of 2 give 14; converting to Double keeps fractional point values.
            rowScore = CDbl(rowCount) * AppState.PointValues.BeginnerTime
            totalScore += rowScore

            ' Both labels are built from decoded fixed text: the count gets a suffix after it and
            ' the score a prefix before it, and every row builds them the same way.
            countText = rowCount & StringDecoder.TextCodec.Decode("IAB4ACAA")
            scoreText = StringDecoder.TextCodec.Decode("IAA9ACAA") & rowScore

            AppState.CardSize = _graphics.MeasureString(countText, textFont)
            ' Drawing at iconLeft minus the measured width right-aligns the count against the
            ' icon, e.g. a 40-pixel label on the large layout starts at x 120 and ends at 160.
            _graphics.DrawString(countText, textFont, _textBrush, iconLeft - AppState.CardSize.Width, rowTop + textOffset)

            ' The large and detailed small layouts draw the full icon at rowTop; the compact
            ' layout uses the small icon, pushed down 5 pixels.
            If (AppState.ScreenLayout.LargeScreen) Then
                _graphics.DrawImage(_images.Row1Icon, iconLeft, rowTop)
            Else
                If (AppState.ScreenLayout.SmallScreen) Then
                    If (AppState.ScreenLayout.SmallScreenDetailed) Then
                        _graphics.DrawImage(_images.Row1Icon, iconLeft, rowTop)
                    Else
                        _graphics.DrawImage(_images.Row1SmallIcon, iconLeft, rowTop + 5)
                    End If
                End If
            End If

            ' The score label starts scoreOffset to the right of the icon's left edge, e.g. x 220
            ' on the large layout, so score labels share a left edge across rows.
            _graphics.DrawString(scoreText, textFont, _textBrush, iconLeft + scoreOffset, rowTop + textOffset)
            ' This step stacks the next row below the current one; every row ends with it.
            rowTop = rowTop + rowHeight

            ' The second row repeats the first row's steps with its own five helpers,
            ' IntermediateTime as the multiplier and the Row2 icons.
            rowCount = 0
            rowCount += CountMarksInSlot5(AppState.CurrentPupil)
            rowCount += CountMarksInSlot4(AppState.CurrentPupil)
            rowCount += CountMarksInSlot3(AppState.CurrentPupil)
            rowCount += CountMarksInSlot2(AppState.CurrentPupil)
            rowCount += CountMarksInSlot1(AppState.CurrentPupil)

            rowScore = CDbl(rowCount) * AppState.PointValues.IntermediateTime

            totalScore += rowScore

            countText = rowCount & StringDecoder.TextCodec.Decode("IAB4ACAA")
            scoreText = StringDecoder.TextCodec.Decode("IAA9ACAA") & rowScore

            AppState.CardSize = _graphics.MeasureString(countText, textFont)
            _graphics.DrawString(countText, textFont, _textBrush, iconLeft - AppState.CardSize.Width, rowTop + textOffset)

            If (AppState.ScreenLayout.LargeScreen) Then
                _graphics.DrawImage(_images.Row2Icon, iconLeft, rowTop)
            Else
                If (AppState.ScreenLayout.SmallScreen) Then
                    If (AppState.ScreenLayout.SmallScreenDetailed) Then
                        _graphics.DrawImage(_images.Row2Icon, iconLeft, rowTop)
                    Else
                        _graphics.DrawImage(_images.Row2SmallIcon, iconLeft, rowTop + 5)
                    End If
                End If
            End If

            _graphics.DrawString(scoreText, textFont, _textBrush, iconLeft + scoreOffset, rowTop + textOffset)
            rowTop = rowTop + rowHeight

            ' The third row follows the same pattern with AdvancedTime and the Row3 icons.
            rowCount = 0
            rowCount += CountMatchesInPosition5(AppState.CurrentPupil)
            rowCount += CountMatchesAtIndex4(AppState.CurrentPupil)
            rowCount += CountMatchesInPosition3(AppState.CurrentPupil)
            rowCount += CountMatchesInPosition2(AppState.CurrentPupil)
            rowCount += CountMatchesInPosition1(AppState.CurrentPupil)

            rowScore = CDbl(rowCount) * AppState.PointValues.AdvancedTime

            totalScore += rowScore

            countText = rowCount & StringDecoder.TextCodec.Decode("IAB4ACAA")
            scoreText = StringDecoder.TextCodec.Decode("IAA9ACAA") & rowScore

            AppState.CardSize = _graphics.MeasureString(countText, textFont)
            _graphics.DrawString(countText, textFont, _textBrush, iconLeft - AppState.CardSize.Width, rowTop + textOffset)

            If (AppState.ScreenLayout.LargeScreen) Then
                _graphics.DrawImage(_images.Row3Icon, iconLeft, rowTop)
            Else
                If (AppState.ScreenLayout.SmallScreen) Then
                    If (AppState.ScreenLayout.SmallScreenDetailed) Then
                        _graphics.DrawImage(_images.Row3Icon, iconLeft, rowTop)
                    Else
                        _graphics.DrawImage(_images.Row3SmallIcon, iconLeft, rowTop + 5)
                    End If
                End If
            End If

            _graphics.DrawString(scoreText, textFont, _textBrush, iconLeft + scoreOffset, rowTop + textOffset)
            rowTop = rowTop + rowHeight

            ' The fourth row uses ExpertTime and the Row4 icons.
            rowCount = 0
            rowCount += CountMatchesInSlot5(AppState.CurrentPupil)
            rowCount += CountSlotFourMatches(AppState.CurrentPupil)
            rowCount += CountSlotThreeMatches(AppState.CurrentPupil)
            rowCount += CountSlotTwoMatches(AppState.CurrentPupil)
            rowCount += CountMatchesAtIndex1(AppState.CurrentPupil)

            rowScore = CDbl(rowCount) * AppState.PointValues.ExpertTime

            totalScore += rowScore

            countText = rowCount & StringDecoder.TextCodec.Decode("IAB4ACAA")
            scoreText = StringDecoder.TextCodec.Decode("IAA9ACAA") & rowScore

            AppState.CardSize = _graphics.MeasureString(countText, textFont)
            _graphics.DrawString(countText, textFont, _textBrush, iconLeft - AppState.CardSize.Width, rowTop + textOffset)

            If (AppState.ScreenLayout.LargeScreen) Then
                _graphics.DrawImage(_images.Row4Icon, iconLeft, rowTop)
            Else
                If (AppState.ScreenLayout.SmallScreen) Then
                    If (AppState.ScreenLayout.SmallScreenDetailed) Then
                        _graphics.DrawImage(_images.Row4Icon, iconLeft, rowTop)
                    Else
                        _graphics.DrawImage(_images.Row4SmallIcon, iconLeft, rowTop + 5)
                    End If
                End If
            End If

            _graphics.DrawString(scoreText, textFont, _textBrush, iconLeft + scoreOffset, rowTop + textOffset)
            rowTop = rowTop + rowHeight

            ' The fifth row uses MasterTime and the Row5 icons.
            rowCount = 0
            rowCount += CountSlotsAt5(AppState.CurrentPupil)
            rowCount += CountSlotsAt4(AppState.CurrentPupil)
            rowCount += CountSlotsAt3(AppState.CurrentPupil)
            rowCount += CountMatchesInSlot2(AppState.CurrentPupil)
            rowCount += CountMatchesInSlot1(AppState.CurrentPupil)

            rowScore = CDbl(rowCount) * AppState.PointValues.MasterTime

            totalScore += rowScore

            countText = rowCount & StringDecoder.TextCodec.Decode("IAB4ACAA")
            scoreText = StringDecoder.TextCodec.Decode("IAA9ACAA") & rowScore

            AppState.CardSize = _graphics.MeasureString(countText, textFont)
            _graphics.DrawString(countText, textFont, _textBrush, iconLeft - AppState.CardSize.Width, rowTop + textOffset)

            If (AppState.ScreenLayout.LargeScreen) Then
                _graphics.DrawImage(_images.Row5Icon, iconLeft, rowTop)
            Else
                If (AppState.ScreenLayout.SmallScreen) Then
                    If (AppState.ScreenLayout.SmallScreenDetailed) Then
                        _graphics.DrawImage(_images.Row5Icon, iconLeft, rowTop)
                    Else
                        _graphics.DrawImage(_images.Row5SmallIcon, iconLeft, rowTop + 5)
                    End If
                End If
            End If

            _graphics.DrawString(scoreText, textFont, _textBrush, iconLeft + scoreOffset, rowTop + textOffset)
            rowTop = rowTop + rowHeight

            ' The sixth and last row uses GrandMasterTime and the Row6 icons.
            rowCount = 0
            rowCount += CountSixthRowSlot5(AppState.CurrentPupil)
            rowCount += CountSixthRowSlot4(AppState.CurrentPupil)
            rowCount += CountMatchesAtIndex3(AppState.CurrentPupil)
            rowCount += CountMatchesAtIndex2(AppState.CurrentPupil)
            rowCount += CountMatchesAtIndex12(AppState.CurrentPupil)

            rowScore = CDbl(rowCount) * AppState.PointValues.GrandMasterTime

            totalScore += rowScore

            countText = rowCount & StringDecoder.TextCodec.Decode("IAB4ACAA")
            scoreText = StringDecoder.TextCodec.Decode("IAA9ACAA") & rowScore

            AppState.CardSize = _graphics.MeasureString(countText, textFont)
            _graphics.DrawString(countText, textFont, _textBrush, iconLeft - AppState.CardSize.Width, rowTop + textOffset)

            If (AppState.ScreenLayout.LargeScreen) Then
                _graphics.DrawImage(_images.Row6Icon, iconLeft, rowTop)
            Else
                If (AppState.ScreenLayout.SmallScreen) Then
                    If (AppState.ScreenLayout.SmallScreenDetailed) Then
                        _graphics.DrawImage(_images.Row6Icon, iconLeft, rowTop)
                    Else
                        _graphics.DrawImage(_images.Row6SmallIcon, iconLeft, rowTop + 5)
                    End If
                End If
            End If

            _graphics.DrawString(scoreText, textFont, _textBrush, iconLeft + scoreOffset, rowTop + textOffset)
            ' After the sixth row, rowTop points just below it, which is where the bonus line is
            ' drawn.
            rowTop = rowTop + rowHeight

            Cursor.Current = Cursors.Default

            ' The bonus comes from CalculateTotal over the same pupil and is added after all six
            ' rows, so it counts toward the total but appears in no row.
            timeBonus = CalculateTotal(AppState.CurrentPupil)
            totalScore += timeBonus

            ' The bonus label places the number between two decoded fixed strings and uses the
            ' 14-point font whatever the layout.
            bonusText = StringDecoder.TextCodec.Decode("KwAgAA==") & timeBonus & StringDecoder.TextCodec.Decode("IABUAGkAbQBlACAAQgBvAG4AdQBzAA==")
            AppState.CardSize = _graphics.MeasureString(bonusText, AppState.BoldText14Font)
            ' The label is centred on the form width: on a 240-wide form, a 100-wide label starts
            ' at x 70.
            _graphics.DrawString(bonusText, AppState.BoldText14Font, _textBrush, ((Me.Width - AppState.CardSize.Width) / 2), rowTop)

            ' FormatScore is called once for the measure and once for each draw; the three layers
            ' line up because every call gets the same totalScore and they share one measured
            ' width.
            AppState.CardSize = _graphics.MeasureString(FormatScore(totalScore), AppState.BoldText20Font)
            ' This is the base layer, at totalTop in the text brush; each later draw lands on top,
            ' so the order of these three calls decides which colour shows where they overlap.
            _graphics.DrawString(FormatScore(totalScore), AppState.BoldText20Font, _textBrush, ((Me.Width - AppState.CardSize.Width) / 2), totalTop)
            _graphics.DrawString(FormatScore(totalScore), AppState.BoldText20Font, _shadowBrush2, ((Me.Width - AppState.CardSize.Width) / 2) - 2, totalTop - 2)
            _graphics.DrawString(FormatScore(totalScore), AppState.BoldText20Font, _highlightBrush, ((Me.Width - AppState.CardSize.Width) / 2) - 4, totalTop - 4)
        End If
    End Sub

End Class
End Namespace
