' Turns a click on one of four game-menu pages into a call to ChooseGame, and opens the progress
' view from the menu. HandleMenuClick takes the click point and the page number. It picks tile
' sizes from the Imaging.AppState.ScreenLayout flags and tests the point against a grid of five
' rows by five columns. A hit passes the game for that row and page, plus the column number, to
' ChooseGame. The progress menu handlers share mProgressView: each one sets a single flag on it
' between DoRefresh and ShowProgress. constStartY is shared too, as the top of the first row in
' the large layout and as the column step in both small layouts.
Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used in two ways: as the top of the first row in the large layout (40) and as columnPitch in
    ''' both small layouts. Changing it moves both at once.
    ''' </summary>
    Private Const constStartY As Integer = 40
    ''' <summary>
    ''' Holds the Show flags that the progress menu handlers set before calling ShowProgress. This
    ''' file never assigns it, so it must already refer to an object before any progress item is
    ''' clicked.
    ''' </summary>
    Private mProgressView As ProgressView

#Region "Menu page clicks"
    ''' <summary>
    ''' X and Y are the click position, and page selects which of four game sets the grid shows.
    ''' Each of the five rows names one game per page, and the column hit becomes the second
    ''' argument to ChooseGame. The method returns nothing and makes no call when the point falls
    ''' outside every tile, between tiles, or when page is outside 1 to 4.
    ''' </summary>
    Private Sub HandleMenuClick(ByVal X As Integer, ByVal Y As Integer, ByVal page As Integer)
        Dim rowTop, rowPitch, columnLeft As Integer
        Dim columnWidth, columnPitch, rowHeight As Integer
        ' If neither Imaging.AppState.ScreenLayout.LargeScreen nor Imaging.AppState.ScreenLayout.SmallScreen is set, every bound stays 0, so only a click at exactly
        ' (0,0) can match, and it then matches every row and column at once.
        If Imaging.AppState.ScreenLayout.LargeScreen = True Then
            ' Large layout: the rows span 40-112, 146-218, 252-324, 358-430 and 464-536. The
            ' columns span 44-108, 124-188, 204-268, 284-348 and 364-428.
            rowTop = constStartY
            rowPitch = 106
            columnLeft = 44
            columnPitch = 80
            columnWidth = 64
            rowHeight = 72
        ElseIf Imaging.AppState.ScreenLayout.SmallScreen = True Then
            ' Both small layouts use the same columns, 22-54, 62-94, 102-134, 142-174 and 182-214.
            ' Only the row tops, row step and tile height differ between them.
            If Imaging.AppState.ScreenLayout.SmallScreenDetailed = True Then
                ' With Imaging.AppState.ScreenLayout.SmallScreenDetailed, the row tops are 20, 73, 126, 179 and 232.
                rowTop = 20
                rowPitch = 53
                columnLeft = 22
                ' This is the same value as constStartY, so columns here step by 40 pixels with a
                ' 32-pixel tile, leaving an 8-pixel gap between columns.
                columnPitch = constStartY
                columnWidth = 32
                rowHeight = 36
            Else
                ' Smaller tiles for the small layout without Imaging.AppState.ScreenLayout.SmallScreenDetailed. The row tops are 10, 46,
                ' 82, 118 and 154, so the grid ends at 180.
                rowTop = 10
                rowPitch = 36
                ' Here each row is 26 pixels tall with a 10-pixel gap between rows, against 36
                ' tall with a 17-pixel gap in the detailed small layout.
                columnLeft = 22
                columnPitch = constStartY
                columnWidth = 32
                rowHeight = 26
            End If
        End If
        ' Both ends of each range are inclusive. Tiles never share a pixel because the row step rowPitch
        ' is larger than the tile height rowHeight and the column step columnPitch is larger than the tile
        ' width columnWidth. For example, in the large layout, 106 > 72 and 80 > 64. So a click starts at
        ' most one game even though the tests are separate Ifs rather than ElseIf.
        If Y >= rowTop And Y <= rowTop + rowHeight Then
            ' Example in the large layout: a click at (50, 60) on page 3 passes 40 <= 60 <= 112
            ' and 44 <= 50 <= 108, so it calls ChooseGame(gszSchoolTrip, 1). The four column tests
            ' after this one all fail, because 50 is below 124.
            If X >= columnLeft And X <= columnLeft + columnWidth Then
                ' A page outside 1 to 4 matches no Case, so the click does nothing. The second
                ' argument to ChooseGame is the column number, 1 to 5 from left to right.
                Select Case page
                    Case 1
                        ChooseGame(gszMagicHat, 1)
                    Case 2
                        ChooseGame(gszTables, 1)
                    Case 3
                        ChooseGame(gszSchoolTrip, 1)
                    Case 4
                        ChooseGame(gszRomanHistory, 1)
                End Select
            End If
            ' Column k (0 to 4) spans columnLeft + columnPitch*k to columnLeft + columnPitch*k + columnWidth. In the large layout, column
            ' 2 spans 44 + 160 = 204 to 268.
            If X >= columnLeft + columnPitch And X <= columnLeft + columnPitch + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszMagicHat, 2)
                    Case 2
                        ChooseGame(gszTables, 2)
                    Case 3
                        ChooseGame(gszSchoolTrip, 2)
                    Case 4
                        ChooseGame(gszRomanHistory, 2)
                End Select
            End If
            ' Example in either small layout: the third column spans 22 + 80 = 102 to 134. A click
            ' at X = 98 lies in the gap between the second and third columns (94 to 102) and
            ' matches nothing.
            If X >= columnLeft + columnPitch * 2 And X <= columnLeft + columnPitch * 2 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszMagicHat, 3)
                    Case 2
                        ChooseGame(gszTables, 3)
                    Case 3
                        ChooseGame(gszSchoolTrip, 3)
                    Case 4
                        ChooseGame(gszRomanHistory, 3)
                End Select
            End If
            If X >= columnLeft + columnPitch * 3 And X <= columnLeft + columnPitch * 3 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszMagicHat, 4)
                    Case 2
                        ChooseGame(gszTables, 4)
                    Case 3
                        ChooseGame(gszSchoolTrip, 4)
                    Case 4
                        ChooseGame(gszRomanHistory, 4)
                End Select
            End If
            ' This is the last column test, so a click to the right of the fifth column does
            ' nothing. That means X above 428 in the large layout or above 214 in the small ones.
            If X >= columnLeft + columnPitch * 4 And X <= columnLeft + columnPitch * 4 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszMagicHat, 5)
                    Case 2
                        ChooseGame(gszTables, 5)
                    Case 3
                        ChooseGame(gszSchoolTrip, 5)
                    Case 4
                        ChooseGame(gszRomanHistory, 5)
                End Select
            End If
        End If
        ' rowTop moves down one row step whether or not the row above matched. Each later test
        ' therefore uses the next row's top. Because rows do not overlap, a Y that hit one row
        ' fails every later row.
        rowTop += rowPitch
        ' Example in the large layout: the second row now spans 146 to 218, so a click at (130,
        ' 150) on page 2 hits the second column and calls ChooseGame(gszBlocks, 2).
        If Y >= rowTop And Y <= rowTop + rowHeight Then
            If X >= columnLeft And X <= columnLeft + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszHeaviest, 1)
                    Case 2
                        ChooseGame(gszBlocks, 1)
                    Case 3
                        ChooseGame(gszSchoolBus, 1)
                    Case 4
                        ChooseGame(gszMusicLessons, 1)
                End Select
            End If
            If X >= columnLeft + columnPitch And X <= columnLeft + columnPitch + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszHeaviest, 2)
                    Case 2
                        ChooseGame(gszBlocks, 2)
                    Case 3
                        ChooseGame(gszSchoolBus, 2)
                    Case 4
                        ChooseGame(gszMusicLessons, 2)
                End Select
            End If
            If X >= columnLeft + columnPitch * 2 And X <= columnLeft + columnPitch * 2 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszHeaviest, 3)
                    Case 2
                        ChooseGame(gszBlocks, 3)
                    Case 3
                        ChooseGame(gszSchoolBus, 3)
                    Case 4
                        ChooseGame(gszMusicLessons, 3)
                End Select
            End If
            If X >= columnLeft + columnPitch * 3 And X <= columnLeft + columnPitch * 3 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszHeaviest, 4)
                    Case 2
                        ChooseGame(gszBlocks, 4)
                    Case 3
                        ChooseGame(gszSchoolBus, 4)
                    Case 4
                        ChooseGame(gszMusicLessons, 4)
                End Select
            End If
            If X >= columnLeft + columnPitch * 4 And X <= columnLeft + columnPitch * 4 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszHeaviest, 5)
                    Case 2
                        ChooseGame(gszBlocks, 5)
                    Case 3
                        ChooseGame(gszSchoolBus, 5)
                    Case 4
                        ChooseGame(gszMusicLessons, 5)
                End Select
            End If
        End If
        ' After two steps the third row starts at 252 in the large layout, 126 in the detailed
        ' small layout and 82 in the small layout.
        rowTop += rowPitch
        If Y >= rowTop And Y <= rowTop + rowHeight Then
            If X >= columnLeft And X <= columnLeft + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszSimpleSums, 1)
                    Case 2
                        ChooseGame(gszClassRegister, 1)
                    Case 3
                        ChooseGame(gszSyllables, 1)
                    Case 4
                        ChooseGame(gszKakuro, 1)
                End Select
            End If
            If X >= columnLeft + columnPitch And X <= columnLeft + columnPitch + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszSimpleSums, 2)
                    Case 2
                        ChooseGame(gszClassRegister, 2)
                    Case 3
                        ChooseGame(gszSyllables, 2)
                    Case 4
                        ChooseGame(gszKakuro, 2)
                End Select
            End If
            If X >= columnLeft + columnPitch * 2 And X <= columnLeft + columnPitch * 2 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszSimpleSums, 3)
                    Case 2
                        ChooseGame(gszClassRegister, 3)
                    Case 3
                        ChooseGame(gszSyllables, 3)
                    Case 4
                        ChooseGame(gszKakuro, 3)
                End Select
            End If
            If X >= columnLeft + columnPitch * 3 And X <= columnLeft + columnPitch * 3 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszSimpleSums, 4)
                    Case 2
                        ChooseGame(gszClassRegister, 4)
                    Case 3
                        ChooseGame(gszSyllables, 4)
                    Case 4
                        ChooseGame(gszKakuro, 4)
                End Select
            End If
            If X >= columnLeft + columnPitch * 4 And X <= columnLeft + columnPitch * 4 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszSimpleSums, 5)
                    Case 2
                        ChooseGame(gszClassRegister, 5)
                    Case 3
                        ChooseGame(gszSyllables, 5)
                    Case 4
                        ChooseGame(gszKakuro, 5)
                End Select
            End If
        End If
        ' The fourth row starts at 358, 179 or 82 + 36 = 118, following the same order of layouts
        ' as above.
        rowTop += rowPitch
        If Y >= rowTop And Y <= rowTop + rowHeight Then
            If X >= columnLeft And X <= columnLeft + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszPlasticPuzzle, 1)
                    Case 2
                        ChooseGame(gszTwins, 1)
                    Case 3
                        ChooseGame(gszNumberPatterns, 1)
                    Case 4
                        ChooseGame(gszSuDoku, 1)
                End Select
            End If
            If X >= columnLeft + columnPitch And X <= columnLeft + columnPitch + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszPlasticPuzzle, 2)
                    Case 2
                        ChooseGame(gszTwins, 2)
                    Case 3
                        ChooseGame(gszNumberPatterns, 2)
                    Case 4
                        ChooseGame(gszSuDoku, 2)
                End Select
            End If
            If X >= columnLeft + columnPitch * 2 And X <= columnLeft + columnPitch * 2 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszPlasticPuzzle, 3)
                    Case 2
                        ChooseGame(gszTwins, 3)
                    Case 3
                        ChooseGame(gszNumberPatterns, 3)
                    Case 4
                        ChooseGame(gszSuDoku, 3)
                End Select
            End If
            If X >= columnLeft + columnPitch * 3 And X <= columnLeft + columnPitch * 3 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszPlasticPuzzle, 4)
                    Case 2
                        ChooseGame(gszTwins, 4)
                    Case 3
                        ChooseGame(gszNumberPatterns, 4)
                    Case 4
                        ChooseGame(gszSuDoku, 4)
                End Select
            End If
            If X >= columnLeft + columnPitch * 4 And X <= columnLeft + columnPitch * 4 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszPlasticPuzzle, 5)
                    Case 2
                        ChooseGame(gszTwins, 5)
                    Case 3
                        ChooseGame(gszNumberPatterns, 5)
                    Case 4
                        ChooseGame(gszSuDoku, 5)
                End Select
            End If
        End If
        ' The fifth and last row starts at 464, 232 or 154. Nothing below it is tested, so clicks
        ' past 536, 268 or 180 respectively do nothing.
        rowTop += rowPitch
        ' Each tile test below uses the same five column ranges as the rows above. Only the game
        ' passed to ChooseGame changes with the row.
        If Y >= rowTop And Y <= rowTop + rowHeight Then
            If X >= columnLeft And X <= columnLeft + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszShapeMaths, 1)
                    Case 2
                        ChooseGame(gszPaperPuzzle, 1)
                    Case 3
                        ChooseGame(gszWordsworth, 1)
                    Case 4
                        ChooseGame(gszMaze, 1)
                End Select
            End If
            If X >= columnLeft + columnPitch And X <= columnLeft + columnPitch + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszShapeMaths, 2)
                    Case 2
                        ChooseGame(gszPaperPuzzle, 2)
                    Case 3
                        ChooseGame(gszWordsworth, 2)
                    Case 4
                        ChooseGame(gszMaze, 2)
                End Select
            End If
            If X >= columnLeft + columnPitch * 2 And X <= columnLeft + columnPitch * 2 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszShapeMaths, 3)
                    Case 2
                        ChooseGame(gszPaperPuzzle, 3)
                    Case 3
                        ChooseGame(gszWordsworth, 3)
                    Case 4
                        ChooseGame(gszMaze, 3)
                End Select
            End If
            If X >= columnLeft + columnPitch * 3 And X <= columnLeft + columnPitch * 3 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszShapeMaths, 4)
                    Case 2
                        ChooseGame(gszPaperPuzzle, 4)
                    Case 3
                        ChooseGame(gszWordsworth, 4)
                    Case 4
                        ChooseGame(gszMaze, 4)
                End Select
            End If
            If X >= columnLeft + columnPitch * 4 And X <= columnLeft + columnPitch * 4 + columnWidth Then
                Select Case page
                    Case 1
                        ChooseGame(gszShapeMaths, 5)
                    Case 2
                        ChooseGame(gszPaperPuzzle, 5)
                    Case 3
                        ChooseGame(gszWordsworth, 5)
                    Case 4
                        ChooseGame(gszMaze, 5)
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each progress item runs the same steps: DoRefresh, then one flag on mProgressView, then
    ''' ShowProgress. Only the flag differs between the items.
    ''' </summary>
    Private Sub mnuProgressYear1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressYear1.Click
        ' mProgressView is dereferenced here without a check. If it is Nothing when the menu item
        ' is clicked, assigning the flag raises a NullReferenceException after DoRefresh has
        ' already run.
        Call DoRefresh()
        mProgressView.ShowYear1 = True
        Call ShowProgress()
    End Sub

    Private Sub mnuProgressYear2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressYear2.Click
        Call DoRefresh()
        mProgressView.ShowYear2 = True
        Call ShowProgress()
    End Sub

    Private Sub mnuProgressYear3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressYear3.Click
        Call DoRefresh()
        mProgressView.ShowYear3 = True
        Call ShowProgress()
    End Sub

    Private Sub mnuProgressYear4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressYear4.Click
        Call DoRefresh()
        mProgressView.ShowYear4 = True
        Call ShowProgress()
    End Sub

    Private Sub mnuProgressOverall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressOverall.Click
        Call DoRefresh()
        ' These handlers only ever set a flag to True and never clear one. Whatever mProgressView
        ' holds from earlier clicks is left as it is, apart from the one flag set here.
        mProgressView.ShowOverall = True
        Call ShowProgress()
    End Sub
#End Region

End Class
End Namespace
