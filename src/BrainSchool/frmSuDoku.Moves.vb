Option Strict Off
Option Explicit On

Namespace BrainSchool
Partial Public Class frmSuDoku
	Inherits System.Windows.Forms.Form

	Private JZq7AJZqdw As Boolean
	Private VY37UVY3pl As System.Drawing.SolidBrush
	Private oc27Voc2rr As System.Drawing.SolidBrush
	Private D1S7WD1Sey As System.Drawing.SolidBrush
	Private wlj7Zwlj7X As System.Drawing.Pen
	Private UeL74UeLIn As System.Drawing.Graphics
	Private ykC75ykC4u As System.Drawing.Image
	Private INK76INKfr As System.Drawing.Image
	Private no07gno0Rs As Integer
	Private XdJ7vXdJC5 As Boolean
	Private fm08Bfm0U5 As Integer 'current location in undo array
	Private lz() As Und

    Private Sub t7F4zt7FWH(ByVal row As Integer, ByVal col As Integer)

        ' each row, column, square MUST total to 45
        ' check vertical

        Dim total As Integer
        Dim i As Integer
        For i = 1 To 9
            ' Digits 1 to 9 add up to 45, so a column that totals anything else cannot be full.
            total = total + lx(i, col)
        Next i
        If total = 45 Then

        Else
            ' The row is checked only after the column passes.
            Exit Sub
        End If

        ' check horizontal
        total = 0
        For i = 1 To 9
            total = total + lx(row, i)
        Next i

        If total = 45 Then
            ' completed row
            mq()
        End If

    End Sub


	Private Sub Yi15AYi1cC(ByVal row As Integer, ByVal col As Integer)


		'--- writes color based on value of given cell:

		Select Case nNd7hnNdfV(row, col)

			' Values outside 0 to 6 leave the brush and pen with their colours from the previous
			' call.
			Case 0
				oc27Voc2rr.Color = VY37UVY3pl.Color
				wlj7Zwlj7X.Color = VY37UVY3pl.Color

			Case 1
				oc27Voc2rr.Color = D1S7WD1Sey.Color
				wlj7Zwlj7X.Color = D1S7WD1Sey.Color

			Case 2
				oc27Voc2rr.Color = Color.Red
				wlj7Zwlj7X.Color = Color.Red

			Case 3
				oc27Voc2rr.Color = Color.Orange
				wlj7Zwlj7X.Color = Color.Orange

			Case 4
				oc27Voc2rr.Color = Color.Yellow
				wlj7Zwlj7X.Color = Color.Yellow

			Case 5
				oc27Voc2rr.Color = Color.Green
				wlj7Zwlj7X.Color = Color.Green

			Case 6
				oc27Voc2rr.Color = Color.Blue
				wlj7Zwlj7X.Color = Color.Blue

		End Select

	End Sub


	Private Sub dPB5BdPBYs(ByVal value As Integer)

		'--- changes value of given cell:

        ' play sound
        If Imaging.AppState.CurrentRecord.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
        End If

        If xBC9jxBC7H.EditCandidateMode = False Then
            ' not in edit candidate mode

            wOp5LwOpTy("", StringDecoder.TextCodec.Decode("UwBUAEEATgBEAEEAUgBEAA=="))
            tI74utI7Lk() ' close keypad

            ' Snapshot was taken above, so undo restores the cell as it was before this digit and
            ' colour.
            lx(GGB7eGGBUw, o7J7fo7Jqy) = value
            ' The cell takes the currently selected colour index, which is separate from the
            ' digit.
            nNd7hnNdfV(GGB7eGGBUw, o7J7fo7Jqy) = no07gno0Rs

            BFc4hBFcWe()

            ' Only the changed cell's column and row are checked, not the whole board.
            t7F4zt7FWH(GGB7eGGBUw, o7J7fo7Jqy)

        Else
            ' editing or creating candidates

            wOp5LwOpTy("", StringDecoder.TextCodec.Decode("QwBBAE4ARABJAEQAQQBUAEUA"))

            ' toggles given candidate off or on

            If LNM7iLNMLn(GGB7eGGBUw, o7J7fo7Jqy, value) = 1 Then

                ' Candidate flags are 0 or 1; any value other than 1 becomes 1 on toggle.
                LNM7iLNMLn(GGB7eGGBUw, o7J7fo7Jqy, value) = 0

            Else

                LNM7iLNMLn(GGB7eGGBUw, o7J7fo7Jqy, value) = 1

            End If

            BFc4hBFcWe()
            ' Candidate edits never run the completed-line check.
            waH50waHCQ()

        End If


	End Sub


	Private Sub vT05CvT0Af(ByVal flag As Boolean)

		' Guard against re-entry while a clear is in progress; the flag is reset at the end.
		If GSu8EGSumC Then
			Exit Sub
		End If

		GSu8EGSumC = True
		XdJ7vXdJC5 = False 'clear game available status

		J7K4wJ7KRd()
		PY44xPY4ah()

		' Full snapshot before zeroing, so the clear itself can be undone.
		wOp5LwOpTy("", StringDecoder.TextCodec.Decode("QQBMAEwA")) 'record for undo

		Dim r As Integer

        For r = 1 To 9

            Dim c As Integer

            For c = 1 To 9

                lx(r, c) = 0
                NjA7lNjA1A(r, c) = 0
                nNd7hnNdfV(r, c) = 0
                B107jB10mD(r, c) = 0

                ' clear candidates
                LNM7iLNMLn(r, c, 1) = 0
                ' Candidate index 0 is never used; digits 1 to 9 map to indexes 1 to 9.
                LNM7iLNMLn(r, c, 2) = 0
                LNM7iLNMLn(r, c, 3) = 0
                LNM7iLNMLn(r, c, 4) = 0
                LNM7iLNMLn(r, c, 5) = 0
                LNM7iLNMLn(r, c, 6) = 0
                LNM7iLNMLn(r, c, 7) = 0
                LNM7iLNMLn(r, c, 8) = 0
                LNM7iLNMLn(r, c, 9) = 0


            Next c

        Next r

		BFc4hBFcWe()

		GSu8EGSumC = False

    End Sub


	Private Sub a7D5Da7DsP()

        ' Slots 0 to 2000, so 2001 in all; the snapshot below fills slot 0 and leaves the index at
        ' 1.
        ReDim lz(2000) ' 2000 plays, then grown as needed
        fm08Bfm0U5 = 0 ' undo point

        wOp5LwOpTy("", StringDecoder.TextCodec.Decode("QQBMAEwA"))


	End Sub


    Private Sub n2q5En2q4q()

        ' for OK

        If Imaging.AppState.CurrentRecord.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
        End If

        tI74utI7Lk()

        ' The keypad is hidden only when this setting is on; otherwise it stays visible.
        If xBC9jxBC7H.OkAlwaysClosesKeypad Then
            picNewKeypad.Visible = False
        End If

        BFc4hBFcWe()

    End Sub

	Private Sub AiQ5FAiQxB()

		' initialize new pic box if it exists

		xB25IxB2We()
		' Drawing must happen before assigning the image, otherwise the box shows the old picture.
		WEY5GWEYdf()

	End Sub


	Private Sub WEY5GWEYdf()

		'--- transfer the newpic image to the newpicbox image:

		picNewKeypad.Image = ykC75ykC4u

	End Sub


	Private Sub mr()

		xB25IxB2We()
		WEY5GWEYdf()

	End Sub


	Private Sub xB25IxB2We()

		'--- writes the newpic:

		'--- erase everything in the newpic:
		If UeL74UeLIn IsNot Nothing Then UeL74UeLIn.Dispose()
		UeL74UeLIn = Graphics.FromImage(ykC75ykC4u)
		' Drawing the base image over the whole picture erases the previous overlay before header
		' and moves are redrawn.
		UeL74UeLIn.DrawImage(INK76INKfr, 0, 0) 'reload bottom image

		'--- write newpic's header
		X7f5dX7fRD()

		'--- writes all available moves' details into newpic:
		lXK5MlXKpy()

	End Sub

	Private Sub Cfv5JCfvtl()


        ' flag solution was returned
        xBC9jxBC7H.GameFinishedSuDokuComplete = True

        ' play win sound
        If Imaging.AppState.CurrentRecord.SoundsEnabled = StringDecoder.TextCodec.Decode("MQA=") Then
            Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.WinSound)
        End If


        ' disable user form mouse actions
        picSuDokuGrid.Enabled = False

        ' start completed game timer

        timCompletedGame.Enabled = True


	End Sub


	Private Sub Vcb5KVcbsf()

		'--- inits an entirely new game:

		Dim r As Integer
		For r = 1 To 9
			Dim c As Integer
			For c = 1 To 9

				'--- these flags tell program what can be done:

				NjA7lNjA1A(r, c) = 1

			Next c
		Next r


	End Sub

	Private Sub wOp5LwOpTy(ByVal transform As String, ByVal undoType As String)

        ' adds to undo array

        DSs7CDSs8u = True

        Dim g As Integer
        Dim colors, fixedCells, cells, original As String
        Dim candidates(9) As String

        ' The type is written before the Select, so an unrecognized type still tags the slot but
        ' does not advance the index.
        lz(fm08Bfm0U5).uType = undoType

        Dim r, c As Integer

        Select Case undoType

            Case StringDecoder.TextCodec.Decode("QQBMAEwA")

                ' gather all arrays into long strings

                For r = 1 To 9
                    For c = 1 To 9

                        ' Row-major order: cell (r, c) lands at 1-based position (r - 1) * 9 + c
                        ' while every value is one digit, e.g. (2, 3) gives 12, and each string is
                        ' 81 characters.
                        cells += CStr(lx(r, c))
                        colors += CStr(nNd7hnNdfV(r, c))
                        original += CStr(B107jB10mD(r, c))
                        fixedCells += CStr(NjA7lNjA1A(r, c))

                        candidates(1) += CStr(LNM7iLNMLn(r, c, 1))
                        candidates(2) += CStr(LNM7iLNMLn(r, c, 2))
                        candidates(3) += CStr(LNM7iLNMLn(r, c, 3))
                        candidates(4) += CStr(LNM7iLNMLn(r, c, 4))
                        candidates(5) += CStr(LNM7iLNMLn(r, c, 5))
                        candidates(6) += CStr(LNM7iLNMLn(r, c, 6))
                        candidates(7) += CStr(LNM7iLNMLn(r, c, 7))
                        candidates(8) += CStr(LNM7iLNMLn(r, c, 8))
                        candidates(9) += CStr(LNM7iLNMLn(r, c, 9))

                    Next c

                Next r

                ' add candidate array to undo array
                lz(fm08Bfm0U5).Work1 = candidates(1)
                lz(fm08Bfm0U5).Work2 = candidates(2)
                lz(fm08Bfm0U5).Work3 = candidates(3)
                lz(fm08Bfm0U5).Work4 = candidates(4)
                lz(fm08Bfm0U5).Work5 = candidates(5)
                lz(fm08Bfm0U5).Work6 = candidates(6)
                lz(fm08Bfm0U5).Work7 = candidates(7)
                lz(fm08Bfm0U5).Work8 = candidates(8)
                lz(fm08Bfm0U5).Work9 = candidates(9)


                lz(fm08Bfm0U5).Transform = transform
                lz(fm08Bfm0U5).Cells = cells
                lz(fm08Bfm0U5).Fixed = fixedCells
                lz(fm08Bfm0U5).Colors = colors
                lz(fm08Bfm0U5).Original = original

                ' After this the index points to the next free slot, not the one just written.
                fm08Bfm0U5 += 1

            Case StringDecoder.TextCodec.Decode("UwBUAEEATgBEAEEAUgBEAA==")

                For r = 1 To 9
                    For c = 1 To 9

                        cells += CStr(lx(r, c))
                        colors += CStr(nNd7hnNdfV(r, c))

                    Next c

                Next r

                lz(fm08Bfm0U5).Transform = transform
                lz(fm08Bfm0U5).Cells = cells
                lz(fm08Bfm0U5).Colors = colors

                fm08Bfm0U5 += 1

            Case StringDecoder.TextCodec.Decode("QwBBAE4ARABJAEQAQQBUAEUA")

                For r = 1 To 9
                    For c = 1 To 9

                        ' add current piece's candidates
                        For g = 1 To 9

                            candidates(g) += CStr(LNM7iLNMLn(r, c, g))

                        Next g

                    Next c

                Next r


                lz(fm08Bfm0U5).Work1 = candidates(1)
                lz(fm08Bfm0U5).Work2 = candidates(2)
                lz(fm08Bfm0U5).Work3 = candidates(3)
                lz(fm08Bfm0U5).Work4 = candidates(4)
                lz(fm08Bfm0U5).Work5 = candidates(5)
                lz(fm08Bfm0U5).Work6 = candidates(6)
                lz(fm08Bfm0U5).Work7 = candidates(7)
                lz(fm08Bfm0U5).Work8 = candidates(8)
                lz(fm08Bfm0U5).Work9 = candidates(9)

                lz(fm08Bfm0U5).Transform = transform

                fm08Bfm0U5 += 1

            ' Nothing is stored and the index stays put for an unknown type.
            Case Else
                Imaging.AppState.CurrentItem.Status = StringDecoder.TextCodec.Decode("bQBzAGcAYgBvAHgA")
                MsgBox(StringDecoder.TextCodec.Decode("RQByAHIAbwByADoAVQBuAGQAbwBIAGkAcwB0AG8AcgB5AA=="))
                Imaging.AppState.CurrentItem.Status = StringDecoder.TextCodec.Decode("dQBuAGsAbgBvAHcAbgA=")


        End Select

        ' This flag is true only while that slot flag is written.
        JZq7AJZqdw = True

        ' This clears the flag on the next free slot, which the next snapshot will use.
        If fm08Bfm0U5 > lz.GetUpperBound(0) Then ReDim Preserve lz(fm08Bfm0U5 + 2000)
        lz(fm08Bfm0U5).BallOfStringFlagSet = False

        JZq7AJZqdw = False

        ' This flag stays true for the whole time a snapshot is being built.
        DSs7CDSs8u = False


    End Sub

	Private Sub lXK5MlXKpy()

		'--- writes all available moves' details into newpic:

		If xBC9jxBC7H.EditCandidateMode Then

			'--- show candidates on grid:
            ty65Oty6Ht()

		Else

			mw()

		End If


	End Sub

End Class
End Namespace
