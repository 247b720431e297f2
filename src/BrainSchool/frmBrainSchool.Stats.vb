' Draws the player's statistics screen onto a shared Graphics object. For each of six activity
' groups it adds five per-category counts for the current player, multiplies the sum by that
' group's word value, and draws the count, an icon and the resulting words on one row. The row
' words plus the player's bonus words build a running total that GetStatsTitle turns into the
' title text. Fonts, row positions and column offsets depend on the resolution options. grYStats,
' the brushes, the image set and mvStatsTop must be prepared before Stats_Draw runs, and nothing
' is drawn unless mvStatsTop.bShown is set.
Imports hssNET.hssTypes

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits Form

    ''' <summary>
    ''' Gap in pixels between the icon column and the words column in both 640x480 layouts; the
    ''' 800x600 layout uses 60 instead.
    ''' </summary>
    Const iDef_TopLn As Integer = 30

    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Graphics
    '   Stats Screen Images
    Private grYStatsImgs As StatsImages
    '   Graphics object for StatsScreen
    Dim grYStats As Graphics
    'Colors and Brushes
    Dim colStatsTextBrush As SolidBrush     'Brush for Text Shadows and Text
    ''' <summary>
    ''' Only its bShown flag is read here; when it is False, Stats_Draw returns before touching the
    ''' Graphics object or the cursor.
    ''' </summary>
    Dim mvStatsTop As StatsScreenState


    ''' <summary>
    ''' Used only for the top layer of the three-layer title, which is drawn last so it sits over
    ''' the shadow and the main text.
    ''' </summary>
    Dim colOrngBrush As SolidBrush         'Brush for Orange Words
    Dim colShadowBrush As SolidBrush        'Brush for the 'Drop' Shadow (Black)

    ''' <summary>
    ''' Each row follows the same steps: sum five counts, scale the sum by the group's word value,
    ''' right-align the count text so it ends at x = iCol, draw the icon at iCol, then draw the
    ''' words text at iCol + iColTW. Both texts sit iOff pixels below the row top.
    ''' </summary>
    Private Sub Stats_Draw()
        Dim sMsg As String
        Dim sMsgSec As String
        Dim fnFont As Font
        Dim iCol As Integer
        Dim iRow As Integer
        Dim iOff As Integer
        Dim iColTW As Integer
        Dim iRowTH As Integer
        Dim iColGaps As Integer
        Dim dTtl As Double
        Dim iTtl As Integer
        ' Never explicitly set, so as a Double local it starts at 0 and only grows through the +=
        ' steps below.
        Dim dTtlWords As Double


        'Determine if the Stats Screen has been activated
        If mvStatsTop.bShown = False Then Exit Sub    'Stats screen is not visible

        'Set Top and Row Height
        'Presently based on Screen Mode
        If Globals.GameData.Options.bRes800 Then           '800x600
            ' The 800x600 rows start at y 74 and step by 68, so the six rows sit at 74, 142, 210,
            ' 278, 346 and 414, and the bonus line lands at 482.
            fnFont = Globals.GameData.fntStats
            iCol = 160
            iRow = 74
            iRowTH = 68
            iOff = 8
            iColTW = 60
            iColGaps = 5
        ElseIf Globals.GameData.Options.bRes640 Then       '640x480
            ' When neither bRes800 nor bRes640 is set, none of these assignments run, so the font
            ' and layout values keep their defaults of Nothing and zero.
            If Globals.GameData.Options.bShowNumbers Then        'Numbers
                fnFont = Globals.GameData.fntStats
                ' With numbered icons at 640x480 the rows fall at 37, 71, 105, 139, 173 and 207,
                ' and the bonus line falls at 241.
                iCol = 80
                iRow = 37
                iRowTH = 34
                iOff = 4
                iColTW = iDef_TopLn
                iColGaps = 5
            Else                    'Category Images
                fnFont = Globals.GameData.fntStatsSmall
                ' The category-image layout uses a smaller font and a row step of 22, so its rows
                ' fall at 32, 54, 76, 98, 120 and 142, with the bonus line at 164.
                iCol = 76
                iRow = 32
                iRowTH = 22
                iOff = 4
                iColTW = iDef_TopLn
                ' iColGaps is used only as the title's vertical position. A value of -1 lifts the
                ' main title one pixel above the top, puts the shadow at -5 and puts the orange
                ' layer at -3.
                iColGaps = -1
            End If
        End If

        'Determine who has the Hourglass
        Cursor.Current = Cursors.WaitCursor

        '--------------------------
        'Section One Dialogs
        '--------------------------

        'Court Appointed Schools
        iTtl = 0
        ' Each count call takes the current player and returns an Integer for one category, so a
        ' row total is the plain sum of five counts.
        iTtl = iTtl + Court_DayCareCount(Globals.GameData.CurPlayer)    'Day Care
        iTtl = iTtl + Court_ElementaryCount(Globals.GameData.CurPlayer)  'Elementary
        iTtl = iTtl + Court_MathCount(Globals.GameData.CurPlayer)  'Math
        iTtl = iTtl + Court_ForeignCount(Globals.GameData.CurPlayer)        'Foreign
        iTtl = iTtl + Court_AlertIntCount(Globals.GameData.CurPlayer)    'Alert Int.

        '   Calculated
        dTtl = iTtl * Globals.GameData.WordValues.dCourt
        ' An Integer times a Double gives a Double. For example, 3 items at a word value of 2.5
        ' give 7.5 words, which is shown on this row and also added to the running total.
        dTtlWords += dTtl
        '   Text
        sMsg = iTtl & StrCodec.Codec.Decode("IAB4ACAA")
        ' The Double is concatenated directly into the words text, so fractional word values print
        ' with their decimals.
        sMsgSec = StrCodec.Codec.Decode("IAA9ACAA") & dTtl
        'Calculate Text Size
        Globals.GameData.szText = grYStats.MeasureString(sMsg, fnFont)
        'Show Number, Calculations, and Text
        grYStats.DrawString(sMsg, fnFont, colStatsTextBrush, _
            iCol - Globals.GameData.szText.Width, iRow + iOff)
        'Images
        If Globals.GameData.Options.bRes800 Then     ' 800x600
            ' In both numbered layouts the icon is drawn at the row top itself; only the
            ' category-image layout moves its icon 5 pixels down.
            grYStats.DrawImage(grYStatsImgs.imgNum1, iCol, iRow)
        ElseIf Globals.GameData.Options.bRes640 Then       '640x480
            If Globals.GameData.Options.bShowNumbers Then        'Numbers
                grYStats.DrawImage(grYStatsImgs.imgNum1, iCol, iRow)
            Else                    'Category Images
                grYStats.DrawImage(grYStatsImgs.imgCat1, iCol, iRow + 5)
            End If
        End If
        'Words
        grYStats.DrawString(sMsgSec, fnFont, colStatsTextBrush, _
            iCol + iColTW, iRow + iOff)

        'Reading
        iRow = iRow + iRowTH
        ' Reset for each row; without it the previous group's count would carry into this one.
        iTtl = 0
        iTtl = iTtl + Reading_DayCareCount(Globals.GameData.CurPlayer)    'Day Care
        iTtl = iTtl + Reading_ElementaryCount(Globals.GameData.CurPlayer)      'Elementary
        iTtl = iTtl + Reading_MathCount(Globals.GameData.CurPlayer)        'Math
        iTtl = iTtl + Reading_ForeignCount(Globals.GameData.CurPlayer)    'Foreign
        iTtl = iTtl + Reading_AlertIntCount(Globals.GameData.CurPlayer)        'Alert Int.

        '   Calculated
        dTtl = iTtl * Globals.GameData.WordValues.dReading
        dTtlWords += dTtl
        '   Text
        sMsg = iTtl & StrCodec.Codec.Decode("IAB4ACAA")
        sMsgSec = StrCodec.Codec.Decode("IAA9ACAA") & dTtl
        'Calculate Text Size
        Globals.GameData.szText = grYStats.MeasureString(sMsg, fnFont)
        'Show Number, Calculations, and Text
        grYStats.DrawString(sMsg, fnFont, colStatsTextBrush, _
            iCol - Globals.GameData.szText.Width, iRow + iOff)
        'Images
        If Globals.GameData.Options.bRes800 Then     ' 800x600
            grYStats.DrawImage(grYStatsImgs.imgNum2, iCol, iRow)
        ElseIf Globals.GameData.Options.bRes640 Then       '640x480
            If Globals.GameData.Options.bShowNumbers Then        'Numbers
                grYStats.DrawImage(grYStatsImgs.imgNum2, iCol, iRow)
            Else                    'Category Images
                grYStats.DrawImage(grYStatsImgs.imgCat2, iCol, iRow + 5)
            End If
        End If
        'Words
        grYStats.DrawString(sMsgSec, fnFont, colStatsTextBrush, _
            iCol + iColTW, iRow + iOff)

        'Social
        iRow = iRow + iRowTH
        ' Same pattern as the rows above, so a change to the row layout must be repeated in all
        ' six blocks to keep the columns aligned.
        iTtl = 0
        iTtl = iTtl + Social_DayCareCount(Globals.GameData.CurPlayer)    'Day Care
        iTtl = iTtl + Social_ElementaryCount(Globals.GameData.CurPlayer)        'Elementary
        iTtl = iTtl + Social_MathCount(Globals.GameData.CurPlayer)        'Math
        iTtl = iTtl + Social_ForeignCount(Globals.GameData.CurPlayer)    'Foreign
        iTtl = iTtl + Social_AlertIntCount(Globals.GameData.CurPlayer)        'Alert Int.

        '   Calculated
        dTtl = iTtl * Globals.GameData.WordValues.dSocial
        dTtlWords += dTtl
        '   Text
        sMsg = iTtl & StrCodec.Codec.Decode("IAB4ACAA")
        sMsgSec = StrCodec.Codec.Decode("IAA9ACAA") & dTtl
        'Calculate Text Size
        Globals.GameData.szText = grYStats.MeasureString(sMsg, fnFont)
        'Show Number, Calculations, and Text
        grYStats.DrawString(sMsg, fnFont, colStatsTextBrush, _
            iCol - Globals.GameData.szText.Width, iRow + iOff)
        'Images
        If Globals.GameData.Options.bRes800 Then     ' 800x600
            grYStats.DrawImage(grYStatsImgs.imgNum3, iCol, iRow)
        ElseIf Globals.GameData.Options.bRes640 Then       '640x480
            If Globals.GameData.Options.bShowNumbers Then        'Numbers
                grYStats.DrawImage(grYStatsImgs.imgNum3, iCol, iRow)
            Else                    'Category Images
                grYStats.DrawImage(grYStatsImgs.imgCat3, iCol, iRow + 5)
            End If
        End If
        'Words
        grYStats.DrawString(sMsgSec, fnFont, colStatsTextBrush, _
            iCol + iColTW, iRow + iOff)

        'Spin and Arcade (Math)
        iRow = iRow + iRowTH
        iTtl = 0
        iTtl = iTtl + Spin_DayCareCount(Globals.GameData.CurPlayer)    'Day Care
        iTtl = iTtl + Spin_ElementaryCount(Globals.GameData.CurPlayer)        'Elementary
        iTtl = iTtl + Spin_MathCount(Globals.GameData.CurPlayer)        'Math
        iTtl = iTtl + Spin_ForeignCount(Globals.GameData.CurPlayer)    'Foreign
        iTtl = iTtl + Spin_AlertIntCount(Globals.GameData.CurPlayer)        'Alert Int.

        '   Calculated
        dTtl = iTtl * Globals.GameData.WordValues.dSpin
        ' Together the six dTtlWords additions give the words earned across all groups before the
        ' bonus is included.
        dTtlWords += dTtl
        '   Text
        sMsg = iTtl & StrCodec.Codec.Decode("IAB4ACAA")
        sMsgSec = StrCodec.Codec.Decode("IAA9ACAA") & dTtl
        'Calculate Text Size
        Globals.GameData.szText = grYStats.MeasureString(sMsg, fnFont)
        'Show Number, Calculations, and Text
        grYStats.DrawString(sMsg, fnFont, colStatsTextBrush, _
            iCol - Globals.GameData.szText.Width, iRow + iOff)
        'Images
        If Globals.GameData.Options.bRes800 Then     ' 800x600
            grYStats.DrawImage(grYStatsImgs.imgNum4, iCol, iRow)
        ElseIf Globals.GameData.Options.bRes640 Then       '640x480
            If Globals.GameData.Options.bShowNumbers Then        'Numbers
                grYStats.DrawImage(grYStatsImgs.imgNum4, iCol, iRow)
            Else                    'Category Images
                grYStats.DrawImage(grYStatsImgs.imgCat4, iCol, iRow + 5)
            End If
        End If
        'Words
        grYStats.DrawString(sMsgSec, fnFont, colStatsTextBrush, _
            iCol + iColTW, iRow + iOff)

        'Picture and Music Match (Foreign)
        iRow = iRow + iRowTH
        iTtl = 0
        iTtl = iTtl + Match_DayCareCount(Globals.GameData.CurPlayer)    'Day Care
        iTtl = iTtl + Match_ElementaryCount(Globals.GameData.CurPlayer)        'Elementary
        iTtl = iTtl + Match_MathCount(Globals.GameData.CurPlayer)        'Math
        iTtl = iTtl + Match_ForeignCount(Globals.GameData.CurPlayer)    'Foreign
        iTtl = iTtl + Match_AlertIntCount(Globals.GameData.CurPlayer)        'Alert Int.

        '   Calculated
        dTtl = iTtl * Globals.GameData.WordValues.dMatch
        dTtlWords += dTtl
        '   Text
        sMsg = iTtl & StrCodec.Codec.Decode("IAB4ACAA")
        sMsgSec = StrCodec.Codec.Decode("IAA9ACAA") & dTtl
        'Calculate Text Size
        Globals.GameData.szText = grYStats.MeasureString(sMsg, fnFont)
        'Show Number, Calculations, and Text
        grYStats.DrawString(sMsg, fnFont, colStatsTextBrush, _
            iCol - Globals.GameData.szText.Width, iRow + iOff)
        'Images
        If Globals.GameData.Options.bRes800 Then     ' 800x600
            grYStats.DrawImage(grYStatsImgs.imgNum5, iCol, iRow)
        ElseIf Globals.GameData.Options.bRes640 Then       '640x480
            If Globals.GameData.Options.bShowNumbers Then        'Numbers
                grYStats.DrawImage(grYStatsImgs.imgNum5, iCol, iRow)
            Else                    'Category Images
                grYStats.DrawImage(grYStatsImgs.imgCat5, iCol, iRow + 5)
            End If
        End If
        'Words
        grYStats.DrawString(sMsgSec, fnFont, colStatsTextBrush, _
            iCol + iColTW, iRow + iOff)

        'Errands (Alliance)
        iRow = iRow + iRowTH
        ' Last of the six groups; its icon uses the sixth image in whichever icon set the layout
        ' selects.
        iTtl = 0
        iTtl = iTtl + Errands_DayCareCount(Globals.GameData.CurPlayer)    'Day Care
        iTtl = iTtl + Errands_ElementaryCount(Globals.GameData.CurPlayer)       'Elementary
        iTtl = iTtl + Errands_MathCount(Globals.GameData.CurPlayer)        'Math
        iTtl = iTtl + Errands_ForeignCount(Globals.GameData.CurPlayer)    'Foreign
        iTtl = iTtl + Errands_AlertIntCount(Globals.GameData.CurPlayer)        'Alert Int.

        '   Calculated
        dTtl = iTtl * Globals.GameData.WordValues.dErrands
        dTtlWords += dTtl
        '   Text
        sMsg = iTtl & StrCodec.Codec.Decode("IAB4ACAA")
        sMsgSec = StrCodec.Codec.Decode("IAA9ACAA") & dTtl
        'Calculate Text Size
        Globals.GameData.szText = grYStats.MeasureString(sMsg, fnFont)
        'Show Number, Calculations, and Text
        grYStats.DrawString(sMsg, fnFont, colStatsTextBrush, _
            iCol - Globals.GameData.szText.Width, iRow + iOff)
        'Images
        If Globals.GameData.Options.bRes800 Then     ' 800x600
            grYStats.DrawImage(grYStatsImgs.imgNum6, iCol, iRow)
        ElseIf Globals.GameData.Options.bRes640 Then       '640x480
            If Globals.GameData.Options.bShowNumbers Then        'Numbers
                grYStats.DrawImage(grYStatsImgs.imgNum6, iCol, iRow)
            Else                    'Category Images
                grYStats.DrawImage(grYStatsImgs.imgCat6, iCol, iRow + 5)
            End If
        End If
        'Words
        grYStats.DrawString(sMsgSec, fnFont, colStatsTextBrush, _
            iCol + iColTW, iRow + iOff)
        ' Advances once more past the last row so the bonus line sits one row step below it. The
        ' wait cursor is then restored before the bonus and title text are drawn.
        iRow = iRow + iRowTH

        'Finished so set Cursor Back to Default
        Cursor.Current = Cursors.Default

        '------------------------------
        ' Total Words
        dTtl = GetBonusWords(Globals.GameData.CurPlayer)
        ' Bonus words are added to the title total but get no row of their own; they appear only
        ' in the centered line below.
        dTtlWords += dTtl
        ' This line combines the bonus value with two decoded text pieces and draws them in the
        ' bonus font rather than the row font.
        sMsgSec = StrCodec.Codec.Decode("KwAgAA==") & dTtl & _
            StrCodec.Codec.Decode("IABUAGkAbQBlACAAQgBvAG4AdQBzAA==")

        'Show Total Words
        '   Calculate Text Size
        Globals.GameData.szText = grYStats.MeasureString(sMsgSec, Globals.GameData.fntBonus)
        ' Centered on the form's Width using the size just measured, at the y left in iRow.
        ' GameData.szText is shared scratch space that every MeasureString here overwrites, so
        ' each centered draw must come right after its own measurement. The title below is
        ' measured once and drawn three times: the shadow offset by -4,-4, the main text at
        ' iColGaps, and the orange layer at -2,-2 on top. GetStatsTitle receives the full total
        ' each time.
        grYStats.DrawString(sMsgSec, Globals.GameData.fntBonus, colStatsTextBrush, _
            (Width - Globals.GameData.szText.Width) / 2, iRow)

        'Title
        Globals.GameData.szText = grYStats.MeasureString(GetStatsTitle(dTtlWords), Globals.GameData.fntTitle)
        '    Shadow
        grYStats.DrawString(GetStatsTitle(dTtlWords), Globals.GameData.fntTitle, colShadowBrush, _
            (Width - Globals.GameData.szText.Width) / 2 - 4, iColGaps - 4)
        '    Main
        grYStats.DrawString(GetStatsTitle(dTtlWords), Globals.GameData.fntTitle, colStatsTextBrush, _
            (Width - Globals.GameData.szText.Width) / 2, iColGaps)
        '    Foreground
        grYStats.DrawString(GetStatsTitle(dTtlWords), Globals.GameData.fntTitle, colOrngBrush, _
            (Width - Globals.GameData.szText.Width) / 2 - 2, iColGaps - 2)

    End Sub

End Class


End Namespace
