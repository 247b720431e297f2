Namespace BrainSchool
Partial Public Class frmSuDoku
    Inherits System.Windows.Forms.Form

    Private WQj6zWQjIn As Boolean
    Private waQ7BwaQwe As Integer
    Private DSs7CDSs8u As Boolean
    Private PvY7LPvYYw As SolidBrush
    Private v1E70v1E3V As Integer
    Private LXC71LXCeQ As Integer
    Private hTj77hTjqp As Integer
    Private GGB7eGGBUw As Integer
    Private o7J7fo7Jqy As Integer
    Private nNd7hnNdfV(,) As Byte
    Private LNM7iLNMLn(,,) As Byte
    Private B107jB10mD(,) As Byte
    Private lx(,) As Integer
    Private NjA7lNjA1A(,) As Byte
    Private GSu8EGSumC As Boolean
    Private prc8MprcBj As Integer
    Private POh8NPOhlY As Integer
    Private gNX8OgNXiU As Integer
    Private yWq8PyWq1V As Integer
    Private mf As Color
    Private Cwg86CwgdU As Color
    Private roY87roYjt As Color
    Private OWe88OWeyv As Color
    Private hMH89hMHKe As Color
    Private lTK8alTKys As Color
    Private aiM8baiMiI As Color
    Private mg As Color
    Private GLY8dGLYUe As Color
    Private cEs8ecEsD9 As Color
    Private dDe8fdDeeC As Integer
    Private hl08ghl0Qa As Integer
    Private GyS8hGySk9 As Integer
    Private jZS8kjZS9F As Image
    Private OH88mOH83N As Graphics
    Private bcJ8nbcJ3I As Image
    Private b8v8wb8v0t As Integer
    Private mi(,) As String
    Private Qmw9gQmwLn As String
    Private xBC9jxBC7H As ProgramFlags
    Private T3r9kT3rtq As Orient


    ''' <summary>
    ''' Builds ten shades: mf from the chosen colour, then nine more, each 17 darker per channel. A
    ''' channel below 17 stays where it is rather than going negative. For pen 2 (255,130,0) the
    ''' last shade, cEs8ecEsD9, is (102,11,0).
    ''' </summary>
    Public Sub SetPenColors(ByVal intPen As Integer)
        'This function sets the most used pen colours
        'Also the background colours are resolved automatically
        Dim SubtractValue As Integer = 17
        ' For 1 to 22, pens n and n+22 give the same colour. A value outside 0 to 44 matches no
        ' case, so the channel fields keep what they last held, which is the darkest shade from
        ' the previous call.
        Select Case intPen
            Case 0
                dDe8fdDeeC = 130
                hl08ghl0Qa = 130
                GyS8hGySk9 = 130
            Case 1, 23
                dDe8fdDeeC = 255
                hl08ghl0Qa = 0
                GyS8hGySk9 = 0
            Case 2, 24
                dDe8fdDeeC = 255
                hl08ghl0Qa = 130
                GyS8hGySk9 = 0
            Case 3, 25
                dDe8fdDeeC = 255
                hl08ghl0Qa = 255
                GyS8hGySk9 = 0
            Case 4, 26
                dDe8fdDeeC = 0
                hl08ghl0Qa = 227
                GyS8hGySk9 = 0
            Case 5, 27
                dDe8fdDeeC = 0
                hl08ghl0Qa = 162
                GyS8hGySk9 = 0
            Case 6, 28
                dDe8fdDeeC = 173
                hl08ghl0Qa = 166
                GyS8hGySk9 = 0
            Case 7, 29
                dDe8fdDeeC = 231
                hl08ghl0Qa = 227
                GyS8hGySk9 = 148
            Case 8, 30
                dDe8fdDeeC = 82
                hl08ghl0Qa = 105
                GyS8hGySk9 = 148
            Case 9, 31
                dDe8fdDeeC = 0
                hl08ghl0Qa = 255
                GyS8hGySk9 = 255
            Case 10, 32
                dDe8fdDeeC = 0
                hl08ghl0Qa = 105
                GyS8hGySk9 = 255
            Case 11, 33
                dDe8fdDeeC = 255
                hl08ghl0Qa = 0
                GyS8hGySk9 = 255
            Case 12, 34
                dDe8fdDeeC = 215
                hl08ghl0Qa = 0
                GyS8hGySk9 = 0
            Case 13, 35
                dDe8fdDeeC = 215
                hl08ghl0Qa = 90
                GyS8hGySk9 = 0
            Case 14, 36
                dDe8fdDeeC = 215
                hl08ghl0Qa = 215
                GyS8hGySk9 = 0
            Case 15, 37
                dDe8fdDeeC = 0
                hl08ghl0Qa = 187
                GyS8hGySk9 = 0
            Case 16, 38
                dDe8fdDeeC = 0
                hl08ghl0Qa = 122
                GyS8hGySk9 = 0
            Case 17, 39
                dDe8fdDeeC = 133
                hl08ghl0Qa = 126
                GyS8hGySk9 = 0
            Case 18, 40
                dDe8fdDeeC = 191
                hl08ghl0Qa = 187
                GyS8hGySk9 = 108
            Case 19, 41
                dDe8fdDeeC = 42
                hl08ghl0Qa = 65
                GyS8hGySk9 = 108
            Case 20, 42
                dDe8fdDeeC = 0
                hl08ghl0Qa = 215
                GyS8hGySk9 = 215
            Case 21, 43
                dDe8fdDeeC = 0
                hl08ghl0Qa = 65
                GyS8hGySk9 = 215
            Case 22, 44
                dDe8fdDeeC = 215
                hl08ghl0Qa = 0
                GyS8hGySk9 = 215
        End Select

        mf = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

        ' The channel fields are overwritten at each step, so when the method returns they hold
        ' the darkest shade.
        If dDe8fdDeeC >= SubtractValue Then dDe8fdDeeC = dDe8fdDeeC - SubtractValue
        If hl08ghl0Qa >= SubtractValue Then hl08ghl0Qa = hl08ghl0Qa - SubtractValue
        If GyS8hGySk9 >= SubtractValue Then GyS8hGySk9 = GyS8hGySk9 - SubtractValue

        Cwg86CwgdU = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

        If dDe8fdDeeC >= SubtractValue Then dDe8fdDeeC = dDe8fdDeeC - SubtractValue
        If hl08ghl0Qa >= SubtractValue Then hl08ghl0Qa = hl08ghl0Qa - SubtractValue
        If GyS8hGySk9 >= SubtractValue Then GyS8hGySk9 = GyS8hGySk9 - SubtractValue

        roY87roYjt = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

        If dDe8fdDeeC >= SubtractValue Then dDe8fdDeeC = dDe8fdDeeC - SubtractValue
        If hl08ghl0Qa >= SubtractValue Then hl08ghl0Qa = hl08ghl0Qa - SubtractValue
        If GyS8hGySk9 >= SubtractValue Then GyS8hGySk9 = GyS8hGySk9 - SubtractValue

        OWe88OWeyv = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

        If dDe8fdDeeC >= SubtractValue Then dDe8fdDeeC = dDe8fdDeeC - SubtractValue
        If hl08ghl0Qa >= SubtractValue Then hl08ghl0Qa = hl08ghl0Qa - SubtractValue
        If GyS8hGySk9 >= SubtractValue Then GyS8hGySk9 = GyS8hGySk9 - SubtractValue

        hMH89hMHKe = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

        If dDe8fdDeeC >= SubtractValue Then dDe8fdDeeC = dDe8fdDeeC - SubtractValue
        If hl08ghl0Qa >= SubtractValue Then hl08ghl0Qa = hl08ghl0Qa - SubtractValue
        If GyS8hGySk9 >= SubtractValue Then GyS8hGySk9 = GyS8hGySk9 - SubtractValue

        lTK8alTKys = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

        If dDe8fdDeeC >= SubtractValue Then dDe8fdDeeC = dDe8fdDeeC - SubtractValue
        If hl08ghl0Qa >= SubtractValue Then hl08ghl0Qa = hl08ghl0Qa - SubtractValue
        If GyS8hGySk9 >= SubtractValue Then GyS8hGySk9 = GyS8hGySk9 - SubtractValue

        aiM8baiMiI = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

        If dDe8fdDeeC >= SubtractValue Then dDe8fdDeeC = dDe8fdDeeC - SubtractValue
        If hl08ghl0Qa >= SubtractValue Then hl08ghl0Qa = hl08ghl0Qa - SubtractValue
        If GyS8hGySk9 >= SubtractValue Then GyS8hGySk9 = GyS8hGySk9 - SubtractValue

        mg = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

        If dDe8fdDeeC >= SubtractValue Then dDe8fdDeeC = dDe8fdDeeC - SubtractValue
        If hl08ghl0Qa >= SubtractValue Then hl08ghl0Qa = hl08ghl0Qa - SubtractValue
        If GyS8hGySk9 >= SubtractValue Then GyS8hGySk9 = GyS8hGySk9 - SubtractValue

        GLY8dGLYUe = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

        If dDe8fdDeeC >= SubtractValue Then dDe8fdDeeC = dDe8fdDeeC - SubtractValue
        If hl08ghl0Qa >= SubtractValue Then hl08ghl0Qa = hl08ghl0Qa - SubtractValue
        If GyS8hGySk9 >= SubtractValue Then GyS8hGySk9 = GyS8hGySk9 - SubtractValue

        cEs8ecEsD9 = Color.FromArgb(dDe8fdDeeC, hl08ghl0Qa, GyS8hGySk9)

    End Sub

    Private Sub frmSuDoku_Load(ByVal d As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AppGlobals.Session.Current.Context = ""

    End Sub


    Private Sub DrawNewGrid()
        DrawNew()
        DrawGridLines()
    End Sub

    Private Sub DigestGridContents()
        Dim r As Integer
        Dim c As Integer


        For r = 1 To 9
            For c = 1 To 9
                ' "-" becomes 0, and any other text goes through CInt, which throws on "" or on
                ' non-digits. IsGridValid, by contrast, skips "".
                If mi(r, c) = "-" Then lx(r, c) = 0 Else lx(r, c) = CInt(mi(r, c))
            Next c
        Next r

    End Sub

    Private Sub MainMouseDown(ByVal x As Integer, ByVal y As Integer, ByVal IsRightMouse As Boolean)

        timRandom.Enabled = True

        ' The redraw happens before the guard, so the grid is repainted even when the click itself
        ' is ignored.
        If picNewKeypad.Visible Then DrawNewGrid()
        If xBC9jxBC7H.GridNeedsARefresh = True Then
            xBC9jxBC7H.GridNeedsARefresh = False
            DrawNewGrid()
        End If

        ' This stops a second click from being handled while one is in progress. Every Exit Sub
        ' below clears the flag, and any new exit path must do the same.
        If GSu8EGSumC Then Exit Sub
        GSu8EGSumC = True


        ' With AutohideKeypad set, the keypad is hidden even when the click misses the grid or
        ' lands on a given cell.
        HideKeypad()

        Dim r As Integer
        Dim c As Integer

        Dim rx As Integer
        Dim ry As Integer

        Dim row As Integer
        Dim col As Integer


        For r = 1 To 9
            For c = 1 To 9
                ' The horizontal position x selects r and the vertical position y selects c, so
                ' row counts across and col counts down. The edges are strict, so a tap exactly on
                ' a cell border, or in a gap set by get_eltolo, matches no cell and leaves row at
                ' 0.
                If (x > ((r - 1) * b8v8wb8v0t + get_eltolo(r)) And x < (r * b8v8wb8v0t + get_eltolo(r))) AndAlso (y > ((c - 1) * b8v8wb8v0t + get_eltolo(c)) And y < (c * b8v8wb8v0t + get_eltolo(c))) Then
                    row = r : col = c
                    rx = CInt(x - ((r - 1) * b8v8wb8v0t) - get_eltolo(r))
                    ry = CInt(y - ((c - 1) * b8v8wb8v0t) - get_eltolo(c))
                    ' This leaves only the inner loop. The outer loop keeps scanning, so any later
                    ' match would overwrite row and col.
                    Exit For
                End If
            Next c
        Next r

        If row = 0 Or col = 0 Then GSu8EGSumC = False : Exit Sub

        ' A 1 marks a given cell from InterpretProblem, and given cells cannot be selected.
        If NjA7lNjA1A(row, col) = 1 Then
            GSu8EGSumC = False
            Exit Sub
        End If

        ' Stores the selected cell, with row as the horizontal index and col as the vertical one.
        GGB7eGGBUw = row : o7J7fo7Jqy = col : gnSuDokuCol = row : gnSuDokuRow = col : LastX = row : LastY = col

        ' col picks the band of boxes and row picks the box within it, numbering boxes 1 to 9
        ' across and then down. For example, row 5, col 8 gives box 8.
        Select Case col
            Case 1, 2, 3

                Select Case row
                    Case 1, 2, 3 : waQ7BwaQwe = 1
                        If T3r9kT3rtq.QVGA Then
                            If T3r9kT3rtq.Square Then
                                ' The keypad moves only when it is not sticky. InitComboBoxes sets
                                ' sticky to True, so by default it stays put. The per-block
                                ' constants are 2/3/4 on square QVGA, 1/2/3 on other QVGA and
                                ' 4/6/8 otherwise. For example, the third block across on a
                                ' non-QVGA screen puts Left at 8 + b8v8wb8v0t * 6.
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 2 : picNewKeypad.Top = 2

                            Else
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 1 : picNewKeypad.Top = 1
                            End If
                        Else
                            If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 4 : picNewKeypad.Top = 4
                        End If

                        DrawKeyPad()
                    Case 4, 5, 6 : waQ7BwaQwe = 2
                        If T3r9kT3rtq.QVGA Then
                            If T3r9kT3rtq.Square Then
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 3 + (b8v8wb8v0t * 3) : picNewKeypad.Top = 2
                            Else
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 2 + (b8v8wb8v0t * 3) : picNewKeypad.Top = 1
                            End If
                        Else
                            If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 6 + (b8v8wb8v0t * 3) : picNewKeypad.Top = 4
                        End If


                        DrawKeyPad()
                    Case 7, 8, 9 : waQ7BwaQwe = 3
                        If T3r9kT3rtq.QVGA Then
                            If T3r9kT3rtq.Square Then
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 4 + (b8v8wb8v0t * 6) : picNewKeypad.Top = 2
                            Else
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 3 + (b8v8wb8v0t * 6) : picNewKeypad.Top = 1
                            End If
                        Else
                            If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 8 + (b8v8wb8v0t * 6) : picNewKeypad.Top = 4
                        End If


                        DrawKeyPad()
                End Select

            Case 4, 5, 6

                Select Case row
                    Case 1, 2, 3 : waQ7BwaQwe = 4
                        If T3r9kT3rtq.QVGA Then
                            If T3r9kT3rtq.Square Then
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 2 : picNewKeypad.Top = 3 + (b8v8wb8v0t * 3)
                            Else
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 1 : picNewKeypad.Top = 2 + (b8v8wb8v0t * 3)
                            End If
                        Else
                            If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 4 : picNewKeypad.Top = 6 + (b8v8wb8v0t * 3)
                        End If


                        DrawKeyPad()
                    Case 4, 5, 6 : waQ7BwaQwe = 5
                        If T3r9kT3rtq.QVGA Then
                            If T3r9kT3rtq.Square Then
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 3 + (b8v8wb8v0t * 3) : picNewKeypad.Top = 3 + (b8v8wb8v0t * 3)
                            Else
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 2 + (b8v8wb8v0t * 3) : picNewKeypad.Top = 2 + (b8v8wb8v0t * 3)
                            End If
                        Else
                            If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 6 + (b8v8wb8v0t * 3) : picNewKeypad.Top = 6 + (b8v8wb8v0t * 3)
                        End If

                        DrawKeyPad()
                    Case 7, 8, 9 : waQ7BwaQwe = 6
                        If T3r9kT3rtq.QVGA Then
                            If T3r9kT3rtq.Square Then
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 4 + (b8v8wb8v0t * 6) : picNewKeypad.Top = 3 + (b8v8wb8v0t * 3)
                            Else
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 3 + (b8v8wb8v0t * 6) : picNewKeypad.Top = 2 + (b8v8wb8v0t * 3)
                            End If
                        Else
                            If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 8 + (b8v8wb8v0t * 6) : picNewKeypad.Top = 6 + (b8v8wb8v0t * 3)
                        End If

                        DrawKeyPad()
                End Select
            Case 7, 8, 9
                Select Case row
                    Case 1, 2, 3 : waQ7BwaQwe = 7
                        If T3r9kT3rtq.QVGA Then
                            If T3r9kT3rtq.Square Then
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 2 : picNewKeypad.Top = 4 + (b8v8wb8v0t * 6)
                            Else
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 1 : picNewKeypad.Top = 3 + (b8v8wb8v0t * 6)
                            End If
                        Else
                            If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 4 : picNewKeypad.Top = 8 + (b8v8wb8v0t * 6)
                        End If

                        DrawKeyPad()
                    Case 4, 5, 6 : waQ7BwaQwe = 8
                        If T3r9kT3rtq.QVGA Then
                            If T3r9kT3rtq.Square Then
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 3 + (b8v8wb8v0t * 3) : picNewKeypad.Top = 4 + (b8v8wb8v0t * 6)
                            Else
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 2 + (b8v8wb8v0t * 3) : picNewKeypad.Top = 3 + (b8v8wb8v0t * 6)
                            End If
                        Else
                            If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 6 + (b8v8wb8v0t * 3) : picNewKeypad.Top = 8 + (b8v8wb8v0t * 6)
                        End If

                        DrawKeyPad()
                    Case 7, 8, 9 : waQ7BwaQwe = 9
                        If T3r9kT3rtq.QVGA Then
                            If T3r9kT3rtq.Square Then
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 4 + (b8v8wb8v0t * 6) : picNewKeypad.Top = 4 + (b8v8wb8v0t * 6)
                            Else
                                If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 3 + (b8v8wb8v0t * 6) : picNewKeypad.Top = 3 + (b8v8wb8v0t * 6)
                            End If
                        Else
                            If Not xBC9jxBC7H.KeypadIsSticky Then picNewKeypad.Left = 8 + (b8v8wb8v0t * 6) : picNewKeypad.Top = 8 + (b8v8wb8v0t * 6)
                        End If

                        DrawKeyPad()
                End Select

        End Select


        GSu8EGSumC = False

    End Sub

    Private Sub ExitApplication()
        ' Stopping the timer first keeps a Tick from running while the forms close.
        timRandom.Enabled = False

        Application.Exit()

    End Sub


    Private Sub DrawNew()
        ' The fill comes first so the image drawn at 0,0 lies over the background. Only a 480 by
        ' 480 area is filled.
        If OH88mOH83N IsNot Nothing Then OH88mOH83N.Dispose()
        OH88mOH83N = Graphics.FromImage(bcJ8nbcJ3I)

        'Draw the background
        OH88mOH83N.FillRectangle(PvY7LPvYYw, 0, 0, 480, 480)

        OH88mOH83N.DrawImage(jZS8kjZS9F, 0, 0)
    End Sub

    Private Sub InitComboBoxes()
        SetLevelCombo("")
        SetNoteCombo("")

        xBC9jxBC7H.KeypadIsDraggable = True
        ' With sticky on, MainMouseDown leaves the keypad where it is.
        xBC9jxBC7H.KeypadIsSticky = True
        xBC9jxBC7H.AutohideKeypad = True
        xBC9jxBC7H.OkAlwaysClosesKeypad = True
        xBC9jxBC7H.KeypadIsHeavy = True

    End Sub

    Private Sub InterpretProblem()
        Dim s As String
        Dim a As Integer
        Dim row As Integer
        Dim col As Integer


        s = GetProblemString(hTj77hTjqp, xBC9jxBC7H.LevelSelected)

        row = 1
        col = 1
        a = 1
        ' The 81 characters fill the grid column by column: row rises first and wraps to 1 at 10,
        ' then col advances. Character 10 lands at row 1, col 2.
        Do

            ' Past the end of a short string Mid returns "", which is not "-", so those cells are
            ' marked as given. lx is written only for blanks, so given cells keep whatever lx
            ' already held.
            If Mid(s, a, 1) = "-" Then
                lx(row, col) = 0
                NjA7lNjA1A(row, col) = 0
            Else
                NjA7lNjA1A(row, col) = 1
            End If

            row = row + 1
            If row = 10 Then row = 1 : col = col + 1


            a += 1
        Loop Until a > 81
    End Sub

    Private Sub GroupWmid()
        ' InterpretProblem reads hTj77hTjqp, so the timer value taken here is the index it will
        ' load.
        hTj77hTjqp = gNX8OgNXiU
        Qmw9gQmwLn = GetGridString(hTj77hTjqp, xBC9jxBC7H.LevelSelected)

    End Sub

    Private Function IsGridValid() As Boolean
        Dim HasError As Boolean
        Dim sum As Integer
        Dim r As Integer
        Dim c As Integer

        ' A full line of the digits 1 to 9 totals 45, and "-" or "" adds nothing. Every line is
        ' checked even after the first failure.
        For c = 1 To 9
            sum = 0
            For r = 1 To 9
                If mi(r, c) <> "-" And mi(r, c) <> "" Then
                    sum = sum + CInt(mi(r, c))
                End If
            Next r
            If sum <> 45 Then HasError = True
        Next c

        For r = 1 To 9
            sum = 0
            For c = 1 To 9
                If mi(r, c) <> "-" And mi(r, c) <> "" Then
                    sum = sum + CInt(mi(r, c))
                End If
            Next c
            If sum <> 45 Then HasError = True
        Next r

        If HasError Then IsGridValid = False Else IsGridValid = True
    End Function

    Friend Function GetEmbeddedIcon(ByVal resourceName As String) As Icon
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' The empty strings add nothing, so resourceName must carry its own leading separator.
        ' GetManifestResourceStream returns Nothing when no resource has exactly that name.
        Dim s As System.IO.Stream = asm.GetManifestResourceStream(asm.GetName().Name & "" & resourceName & "")
        GetEmbeddedIcon = New Icon(s)
        s.Close()
    End Function

    Private Function IsUnSolved() As Boolean
        Dim c As Integer
        Dim r As Integer

        Dim temp As Integer

        For r = 1 To 9
            For c = 1 To 9
                If lx(r, c) <> 0 Then temp = temp + 1
            Next c
        Next r

        ' True only when no cell in lx holds a non-zero value.
        If temp < 1 Then IsUnSolved = True Else IsUnSolved = False
    End Function

    Private Function IsSolved() As Boolean
        Dim c As Integer
        Dim r As Integer

        IsSolved = True

        For r = 1 To 9
            v1E70v1E3V = 0
            LXC71LXCeQ = 0
            For c = 1 To 9
                ' lx(c, r) sums one line and lx(r, c) the line crossing it, so each pass checks a
                ' row and a column together. Empty cells count as 0, and the first line that is
                ' off 45 ends the scan.
                v1E70v1E3V = v1E70v1E3V + lx(c, r)
                LXC71LXCeQ = LXC71LXCeQ + lx(r, c)
            Next c
            If v1E70v1E3V <> 45 Or LXC71LXCeQ <> 45 Then IsSolved = False : Exit For
        Next r

    End Function


    Private Sub CopyProblemToString()
        Dim r As Integer
        Dim c As Integer

        Dim s As String
        Dim d As String
        Dim e As String

        ' With r as the outer loop, the digits come out row by row, which is not the column-first
        ' order InterpretProblem reads.
        For r = 1 To 9
            For c = 1 To 9
                s = s & CType(lx(r, c), String)
                d = d & CType(B107jB10mD(r, c), String)
            Next c
        Next r

        e = e & s & vbCrLf & vbCrLf
        e = e & d & vbCrLf & vbCrLf
        AppGlobals.Session.Current.Context = ""


        ' Shows lx and then B107jB10mD, 81 digits each, separated by blank lines.
        MsgBox(e)
        AppGlobals.Session.Current.Context = ""

    End Sub

    Private Sub HideKeypad()
        If xBC9jxBC7H.AutohideKeypad Then picNewKeypad.Visible = False
    End Sub


    Private Sub timRandom_Tick(ByVal d As Object, ByVal e As System.EventArgs) Handles timRandom.Tick
        ' While DSs7CDSs8u is True, no values are drawn and the toggle keeps its state.
        If DSs7CDSs8u = True Then Exit Sub
        ' WQj6zWQjIn flips on every tick, so new values are drawn only on every second tick.
        If WQj6zWQjIn = False Then
            ' Rnd is in [0,1) and CInt rounds, so this gives 1 to 9, with 1 and 9 half as likely
            ' as the rest. For example, 0.95 gives 8.6, which rounds to 9. The lines below give 1
            ' to 50 and 1 to 5.
            prc8MprcBj = CInt(1 + (Rnd() * 8))
            POh8NPOhlY = CInt(1 + (Rnd() * 8))
            gNX8OgNXiU = CInt(1 + (Rnd() * 49))
            yWq8PyWq1V = CInt(1 + (Rnd() * 4))
            WQj6zWQjIn = True
        Else
            WQj6zWQjIn = False
        End If
    End Sub

    Private Sub ZeroPadexQdex()
        Dim a As Integer
        Dim b As Integer

        ' Index 0 of each dimension is never cleared, since all code here uses 1 to 9.
        For a = 1 To 9
            For b = 1 To 9
                nNd7hnNdfV(a, b) = 0
            Next b
        Next a
    End Sub

    Private Sub ZeroNoted()
        Dim r As Integer
        Dim c As Integer

        Dim e As Integer
        For r = 1 To 9
            For c = 1 To 9
                For e = 1 To 9
                    LNM7iLNMLn(r, c, e) = 0
                Next e
            Next c
        Next r
    End Sub

    Private Sub IsFinished()
        Dim IsRandomError As Boolean


        If IsSolved() Then
            'check if any problems remain
            If Not IsDigmaBlockOk(False) Then IsRandomError = True
            If Not IsColumnOk(False) Then IsRandomError = True
            If Not IsRowOk(False) Then IsRandomError = True

            If IsRandomError Then Exit Sub

            GiveCongrats()
        End If


    End Sub

End Class
End Namespace
