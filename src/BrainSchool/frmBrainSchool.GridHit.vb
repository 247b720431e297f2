' Maps a pointer position onto a five-by-five grid of hot spots and starts the game whose cell was
' hit. HandleGridHit first picks row and column geometry from the screen layout flags. It then
' walks five row bands from top to bottom, moving the band top down by a fixed pitch each time,
' and tests five column bands inside each row. A hit calls ChooseGame with a name decoded by
' StringDecoder.TextCodec and the column number 1 to 5. The name depends on the row and on b,
' which picks one of four names per row, so b outside 1 to 4 and points in the gaps between bands
' start nothing.
Option Strict On
Imports System
Imports System.Windows.Forms
Imports System.Resources
Imports System.Drawing

Namespace BrainSchool
    Partial Public Class frmBrainSchool
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' mX and mY are the pointer coordinates tested against the bands, and b selects the name
        ''' set. Nothing is returned; the only effect is the ChooseGame call. Example in the
        ''' LargeScreen layout: for the point (150, CellSize + 120) with b = 3, row 1 (CellSize to
        ''' CellSize + 72) misses and row 2 (CellSize + 106 to CellSize + 178) matches. Column 2
        ''' (124 to 188) also matches, so ChooseGame gets row 2's third name and the number 2.
        ''' </summary>
        Private Sub HandleGridHit(ByVal mX As Integer, ByVal mY As Integer, ByVal b As Integer)

            ' yCur is the top of the current row band, yRate is the row pitch and xStart is the
            ' row height. xHotStep is the left edge of column 1, yHotStep is the column pitch and
            ' xHotSpace is the column width. They are assigned only when LargeScreen or
            ' SmallScreen is True; otherwise they keep the Integer default of zero.
            Dim yCur, yRate, yHotStep, xHotStep, xStart, xHotSpace As Integer

            ' LargeScreen is tested first, so it takes precedence over the other flags.
            ' SmallScreenDetailed is read only when LargeScreen is False and SmallScreen is True.
            If Imaging.AppState.ScreenLayout.LargeScreen = True Then
                ' Row bands start at CellSize, so changing CellSize moves the whole grid up or
                ' down in this layout while the columns stay fixed.
                yCur = CellSize
                ' A row pitch of 106 with a row height of 72 leaves a 34-pixel strip between rows
                ' that matches no row.
                yRate = 106
                ' Column 1 starts at x = 44, and the other columns are placed from this edge by
                ' whole multiples of the pitch.
                xHotStep = 44
                ' A column pitch of 80 against a width of 64 leaves 16-pixel gaps. The columns
                ' span 44-108, 124-188, 204-268, 284-348 and 364-428.
                yHotStep = 80
                xHotSpace = 64
                ' Because both bounds of each test are inclusive, a band covers 73 pixel rows
                ' here, not 72.
                xStart = 72
            ElseIf Imaging.AppState.ScreenLayout.SmallScreen = True Then
                ' Both small layouts share the column edge 22, the width 32 and the pitch
                ' CellSize. They differ only in the first row top, the row pitch and the row
                ' height.
                If Imaging.AppState.ScreenLayout.SmallScreenDetailed = True Then
                    ' Every value here is exactly half of the LargeScreen layout. Rows span 20-56, 73-109,
                    ' 126-162, 179-215 and 232-268. Columns span 22-54, 62-94, 102-134, 142-174
                    ' and 182-214.
                    yCur = 20
                    yRate = 53
                    xHotStep = 22
                    ' Here the column pitch is CellSize, so the columns stay apart only while
                    ' CellSize is greater than xHotSpace (32). At 32 the edges of neighbouring
                    ' columns share one x value, and below 32 they overlap, so one point can match
                    ' two columns.
                    yHotStep = CellSize
                    xHotSpace = 32
                    ' A row height of 36 with a pitch of 53 leaves 17-pixel gaps between rows.
                    xStart = 36
                Else
                    ' The non-detailed small layout puts rows of height 26 every 36 pixels
                    ' starting at 10. This gives bands 10-36, 46-72, 82-108, 118-144 and 154-180.
                    yCur = 10
                    yRate = 36
                    xHotStep = 22
                    ' This is the same column pitch as the detailed layout, so the columns sit at
                    ' identical x positions in both small layouts.
                    yHotStep = CellSize
                    xHotSpace = 32
                    ' A row height of 26 against a pitch of 36 leaves 10-pixel gaps between rows.
                    xStart = 26
                End If
            End If

            ' Row 1 covers yCur through yCur + xStart inclusive. And evaluates both comparisons
            ' every time, which only costs a comparison since neither has side effects.
            If (mY >= yCur And mY <= yCur + xStart) Then
                ' Column 1 has no pitch added. Each column is a separate If and not an ElseIf, so
                ' every column test runs even after a match. When the bands do not overlap, at
                ' most one column can match.
                If (mX >= xHotStep And mX <= xHotStep + xHotSpace) Then
                    ' b picks one of four names for this row. Any other value falls through every
                    ' Case and the hit is ignored.
                    Select Case (b)
                        Case 1
                            ' The second argument is the column number, 1 here. The first is a
                            ' name that StringDecoder.TextCodec.Decode returns freshly on each
                            ' call.
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA"), 1)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA="), 1)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA="), 1)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA"), 1)
                    End Select

                End If
                ' Second column, slot 2: for example 124-188 in the LargeScreen layout, or 62-94 in the
                ' other two.
                If (mX >= xHotStep + yHotStep And mX <= xHotStep + yHotStep + xHotSpace) Then
                    ' These are the same four names as column 1 of this row; only the column
                    ' number passed on changes, to 2.
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA"), 2)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA="), 2)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA="), 2)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA"), 2)
                    End Select

                End If
                ' Column 3 begins two pitches right of column 1: 44 + 80 * 2 = 204, up to 268, in
                ' the LargeScreen layout.
                If (mX >= xHotStep + yHotStep * 2 And mX <= xHotStep + yHotStep * 2 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA"), 3)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA="), 3)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA="), 3)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA"), 3)
                    End Select
                End If
                ' Column 4 is 44 + 80 * 3 = 284 to 348 in the LargeScreen layout, and 22 + 3 *
                ' CellSize to 54 + 3 * CellSize in the small layouts.
                If (mX >= xHotStep + yHotStep * 3 And mX <= xHotStep + yHotStep * 3 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA"), 4)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA="), 4)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA="), 4)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA"), 4)
                    End Select
                End If
                ' Column 5 is the last, at 364 to 428 in the LargeScreen layout; a point further
                ' right there matches no column.
                If (mX >= xHotStep + yHotStep * 4 And mX <= xHotStep + yHotStep * 4 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA"), 5)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA="), 5)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA="), 5)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA"), 5)
                    End Select
                End If
            End If

            ' yCur is reused as the running band top, so each row's position builds on all the
            ' earlier additions and the rows must be tested in this order. In the non-detailed
            ' small layout the second row starts at 10 + 36 = 46.
            yCur = yCur + yRate

            ' Row 2 selects its own set of four names by b, with the same column geometry as row
            ' 1.
            If (mY >= yCur And mY <= yCur + xStart) Then
                ' In the non-detailed small layout the point (30, 50) lands here, since 22 <= 30
                ' <= 54 and 46 <= 50 <= 72.
                If (mX >= xHotStep And mX <= xHotStep + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA=="), 1)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA"), 1)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA"), 1)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA"), 1)
                    End Select
                End If
                ' In the small layouts column 2 spans 22 + CellSize to 54 + CellSize, so its
                ' position depends on CellSize.
                If (mX >= xHotStep + yHotStep And mX <= xHotStep + yHotStep + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA=="), 2)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA"), 2)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA"), 2)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA"), 2)
                    End Select
                End If
                ' Column 3 of row 2 passes the number 3. The names are the same as the other
                ' columns of this row.
                If (mX >= xHotStep + yHotStep * 2 And mX <= xHotStep + yHotStep * 2 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA=="), 3)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA"), 3)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA"), 3)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA"), 3)
                    End Select

                End If
                ' Column 4 of row 2, spanning 284 to 348 in the LargeScreen layout.
                If (mX >= xHotStep + yHotStep * 3 And mX <= xHotStep + yHotStep * 3 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA=="), 4)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA"), 4)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA"), 4)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA"), 4)
                    End Select
                End If
                ' Column 5 of row 2; the vertical band tested above still applies, so only the x
                ' range differs from the other columns.
                If (mX >= xHotStep + yHotStep * 4 And mX <= xHotStep + yHotStep * 4 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA=="), 5)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA"), 5)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA"), 5)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA"), 5)
                    End Select
                End If
            End If

            ' Third row top. For example 40 + 2 * 106 = 252 in the LargeScreen layout, or 20 + 2 * 53 = 126
            ' in the layout with SmallScreenDetailed set.
            yCur = yCur + yRate


            ' Row 3 spans 82 to 108 in the non-detailed small layout and CellSize + 212 to
            ' CellSize + 284 in the LargeScreen layout.
            If (mY >= yCur And mY <= yCur + xStart) Then
                If (mX >= xHotStep And mX <= xHotStep + xHotSpace) Then
                    ' Row 3 has its own four names, again indexed by b from 1 to 4.
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA="), 1)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA="), 1)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA"), 1)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"), 1)
                    End Select
                End If
                ' Column 2 of row 3, spanning 124 to 188 in the LargeScreen layout.
                If (mX >= xHotStep + yHotStep And mX <= xHotStep + yHotStep + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA="), 2)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA="), 2)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA"), 2)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"), 2)
                    End Select
                End If
                If (mX >= xHotStep + yHotStep * 2 And mX <= xHotStep + yHotStep * 2 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA="), 3)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA="), 3)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA"), 3)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"), 3)
                    End Select
                End If
                If (mX >= xHotStep + yHotStep * 3 And mX <= xHotStep + yHotStep * 3 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA="), 4)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA="), 4)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA"), 4)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"), 4)
                    End Select
                End If
                If (mX >= xHotStep + yHotStep * 4 And mX <= xHotStep + yHotStep * 4 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA="), 5)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA="), 5)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA"), 5)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"), 5)
                    End Select
                End If
            End If

            ' Row 4's top is CellSize + 318 in the LargeScreen layout, 118 in the non-detailed
            ' small layout and 179 with SmallScreenDetailed set.
            yCur = yCur + yRate


            ' Row 4's band is 118 to 144 in the non-detailed small layout; points in the 10-pixel
            ' gaps on either side reach no column test.
            If (mY >= yCur And mY <= yCur + xStart) Then
                ' A point such as (50, 130) in the non-detailed small layout hits here. With b = 4
                ' it passes the fourth name of this row and the number 1.
                If (mX >= xHotStep And mX <= xHotStep + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA="), 1)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA=="), 1)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA=="), 1)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA"), 1)
                    End Select
                End If
                ' Column 2 of row 4 uses the same x range as column 2 of every other row, because
                ' the column geometry never changes between rows.
                If (mX >= xHotStep + yHotStep And mX <= xHotStep + yHotStep + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA="), 2)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA=="), 2)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA=="), 2)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA"), 2)
                    End Select
                End If
                If (mX >= xHotStep + yHotStep * 2 And mX <= xHotStep + yHotStep * 2 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA="), 3)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA=="), 3)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA=="), 3)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA"), 3)
                    End Select
                End If
                If (mX >= xHotStep + yHotStep * 3 And mX <= xHotStep + yHotStep * 3 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA="), 4)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA=="), 4)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA=="), 4)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA"), 4)
                    End Select
                End If
                If (mX >= xHotStep + yHotStep * 4 And mX <= xHotStep + yHotStep * 4 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA="), 5)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA=="), 5)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA=="), 5)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA"), 5)
                    End Select
                End If
            End If

            ' Row 5's top is CellSize + 424 in the LargeScreen layout, 154 in the non-detailed
            ' small layout and 232 with SmallScreenDetailed set. There is no further addition
            ' after this row.
            yCur = yCur + yRate


            ' This is the last row. Its bottom edge, yCur + xStart, is CellSize + 496 in the
            ' LargeScreen layout, 180 in the non-detailed small layout and 268 with
            ' SmallScreenDetailed set, and anything below it matches nothing.
            If (mY >= yCur And mY <= yCur + xStart) Then
                ' Column 1 of row 5 passes the number 1 with one of this row's four names.
                If (mX >= xHotStep And mX <= xHotStep + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA="), 1)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA=="), 1)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA="), 1)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA"), 1)
                    End Select
                End If
                If (mX >= xHotStep + yHotStep And mX <= xHotStep + yHotStep + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA="), 2)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA=="), 2)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA="), 2)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA"), 2)
                    End Select
                End If
                If (mX >= xHotStep + yHotStep * 2 And mX <= xHotStep + yHotStep * 2 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA="), 3)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA=="), 3)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA="), 3)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA"), 3)
                    End Select
                End If
                If (mX >= xHotStep + yHotStep * 3 And mX <= xHotStep + yHotStep * 3 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA="), 4)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA=="), 4)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA="), 4)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA"), 4)
                    End Select
                End If
                ' Column 5 of row 5 is the bottom-right cell of the grid: 364 to 428 by CellSize +
                ' 424 to CellSize + 496 in the LargeScreen layout.
                If (mX >= xHotStep + yHotStep * 4 And mX <= xHotStep + yHotStep * 4 + xHotSpace) Then
                    Select Case (b)
                        Case 1
                            ChooseGame(StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA="), 5)
                        Case 2
                            ChooseGame(StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA=="), 5)
                        Case 3
                            ChooseGame(StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA="), 5)
                        Case 4
                            ChooseGame(StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA"), 5)
                    End Select
                End If
            End If

        End Sub

    End Class
End Namespace
