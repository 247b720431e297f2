Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    Private Const constStartY As Integer = 40
    Private mProgressVars As PS2

#Region "Menu page clicks"
    Private Sub HandleMenuClick(ByVal X As Integer, ByVal Y As Integer, ByVal pX As Integer)
        Dim I, h, o As Integer
        Dim ffff, gggg, tttt As Integer
        ' If neither Imaging.AppState.ScreenLayout.LargeScreen nor Imaging.AppState.ScreenLayout.SmallScreen is set, every bound stays 0, so only a click at exactly
        ' (0,0) can match, and it then matches every row and column at once.
        If Imaging.AppState.ScreenLayout.LargeScreen = True Then
            I = constStartY
            h = 106
            o = 44
            gggg = 80
            ffff = 64
            tttt = 72
        ElseIf Imaging.AppState.ScreenLayout.SmallScreen = True Then
            If Imaging.AppState.ScreenLayout.SmallScreenDetailed = True Then
                ' With Imaging.AppState.ScreenLayout.SmallScreenDetailed, the row tops are 20, 73, 126, 179 and 232.
                I = 20
                h = 53
                o = 22
                ' Column pitch for both small layouts is tied to constStartY, so changing that
                ' constant moves the small-screen columns as well as the large-screen first row.
                gggg = constStartY
                ffff = 32
                tttt = 36
            Else
                ' Smaller tiles for the small layout without Imaging.AppState.ScreenLayout.SmallScreenDetailed. The row tops are 10, 46,
                ' 82, 118 and 154, so the grid ends at 180.
                I = 10
                h = 36
                o = 22
                gggg = constStartY
                ffff = 32
                tttt = 26
            End If
        End If
        ' Both ends of each range are inclusive. Tiles never share a pixel because the row step h
        ' is larger than the tile height tttt and the column step gggg is larger than the tile
        ' width ffff. For example, in the large layout, 106 > 72 and 80 > 64. So a click starts at
        ' most one game even though the tests are separate Ifs rather than ElseIf.
        If Y >= I And Y <= I + tttt Then
            If X >= o And X <= o + ffff Then
                ' A pX outside 1 to 4 matches no Case, so the click does nothing. The second
                ' argument to ChooseGame is the column number, 1 to 5 from left to right.
                Select Case pX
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
            ' Column k (0 to 4) spans o + gggg*k to o + gggg*k + ffff. In the large layout, column
            ' 2 spans 44 + 160 = 204 to 268.
            If X >= o + gggg And X <= o + gggg + ffff Then
                Select Case pX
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
            If X >= o + gggg * 2 And X <= o + gggg * 2 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 3 And X <= o + gggg * 3 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 4 And X <= o + gggg * 4 + ffff Then
                Select Case pX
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
        ' Moves down to the next row. In the large layout, the row tops are 40, 146, 252, 358 and
        ' 464, and each row is 72 high. For example, the third row spans 252 to 324.
        I += h
        If Y >= I And Y <= I + tttt Then
            If X >= o And X <= o + ffff Then
                Select Case pX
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
            If X >= o + gggg And X <= o + gggg + ffff Then
                Select Case pX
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
            If X >= o + gggg * 2 And X <= o + gggg * 2 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 3 And X <= o + gggg * 3 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 4 And X <= o + gggg * 4 + ffff Then
                Select Case pX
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
        I += h
        If Y >= I And Y <= I + tttt Then
            If X >= o And X <= o + ffff Then
                Select Case pX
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
            If X >= o + gggg And X <= o + gggg + ffff Then
                Select Case pX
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
            If X >= o + gggg * 2 And X <= o + gggg * 2 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 3 And X <= o + gggg * 3 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 4 And X <= o + gggg * 4 + ffff Then
                Select Case pX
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
        I += h
        If Y >= I And Y <= I + tttt Then
            If X >= o And X <= o + ffff Then
                Select Case pX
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
            If X >= o + gggg And X <= o + gggg + ffff Then
                Select Case pX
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
            If X >= o + gggg * 2 And X <= o + gggg * 2 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 3 And X <= o + gggg * 3 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 4 And X <= o + gggg * 4 + ffff Then
                Select Case pX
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
        I += h
        If Y >= I And Y <= I + tttt Then
            If X >= o And X <= o + ffff Then
                Select Case pX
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
            If X >= o + gggg And X <= o + gggg + ffff Then
                Select Case pX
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
            If X >= o + gggg * 2 And X <= o + gggg * 2 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 3 And X <= o + gggg * 3 + ffff Then
                Select Case pX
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
            If X >= o + gggg * 4 And X <= o + gggg * 4 + ffff Then
                Select Case pX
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
    ''' Each progress item runs the same steps: DoRefresh, then one flag on mProgressVars, then
    ''' ShowProgress. Only the flag differs between the items.
    ''' </summary>
    Private Sub mnuProgressYear1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressYear1.Click
        Call DoRefresh()
        mProgressVars.ShowKS1 = True
        Call ShowProgress()
    End Sub

    Private Sub mnuProgressYear2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressYear2.Click
        Call DoRefresh()
        mProgressVars.ShowKS2 = True
        Call ShowProgress()
    End Sub

    ''' <summary>
    ''' The Year 3 item sets ShowKS0 and the Year 4 item sets ShowKS3, so the year numbers do not
    ''' follow the KS numbers in the flag names.
    ''' </summary>
    Private Sub mnuProgressYear3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressYear3.Click
        Call DoRefresh()
        mProgressVars.ShowKS0 = True
        Call ShowProgress()
    End Sub

    Private Sub mnuProgressYear4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressYear4.Click
        Call DoRefresh()
        mProgressVars.ShowKS3 = True
        Call ShowProgress()
    End Sub

    ''' <summary>
    ''' The overall view sets ShowLevel2 rather than any of the KS flags.
    ''' </summary>
    Private Sub mnuProgressOverall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProgressOverall.Click
        Call DoRefresh()
        mProgressVars.ShowLevel2 = True
        Call ShowProgress()
    End Sub
#End Region

End Class
End Namespace
