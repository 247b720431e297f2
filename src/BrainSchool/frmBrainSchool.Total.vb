' Scores one learner by walking twelve sections of five entries each, adding whole-number points
' to a running Double total. Each section pairs the learner's measured values with one game's
' QuizLength reference values. For each entry, control goes from the flag check either to the
' BeginnerTime weight or to a Select Case on the level. It then passes through a guarded ratio
' computation and an Int or CInt conversion into points. The only state carried from entry to
' entry is total, while ratio and points are assigned on every scoring path before they are read.
' AppState.PupilRecords, the game grids and AppState.PointValues must be filled before the call,
' since nothing here loads them.
Imports Imaging

Namespace BrainSchool
Partial Public Class frmBrainSchool
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Sums whole-number points for the learner at position index in AppState.PupilRecords, over
	''' twelve sections. Every section has the same shape. A flag array can select full credit.
	''' Otherwise a level array selects one of five weights from AppState.PointValues. The chosen
	''' weight is scaled by one minus the measured value over the section's reference in the
	''' matching grid's QuizLength. index must be valid for PupilRecords, and every array read must cover
	''' the entries used. The reads in the If and Select Case lines sit outside any Try, so an
	''' out-of-range read goes to the caller.
	''' </summary>
	Private Function CalculateTotal(ByVal index As Integer) As Double
		' total starts at 0 and only ever receives whole-number amounts, so it stays a whole
		' number even though it is a Double. ratio is overwritten before each use, so on the
		' success path no value from an earlier entry is scored again.
		Dim total, ratio As Double
		' points is an Integer, so each Int or CInt result is converted to Integer on assignment.
		' A scaled value outside the Integer range throws there, outside any Try, and ends the
		' whole calculation.
		Dim points As Integer
		' First section: measured values come from lUTwpsiCq6 and references from
		' AppState.SeventhGame.QuizLength.
		For i = 1 To 5
			' A True flag gives the answer the BeginnerTime weight, and its level in euVwI0g3vB is
			' not read.
			If AppState.PupilRecords(index).ambwwfhJf3(i) = True Then
				' Any exception raised inside this Try, including an out-of-range read of
				' lUTwpsiCq6 or of the QuizLength grid, sets ratio to 0. The entry then scores 0
				' instead of stopping the total.
				Try
					' ratio is 1 minus measured over reference. Measured 1 against reference 4
					' gives 0.75, and measured 4 gives 0. A measured value above the reference
					' makes ratio negative, so the entry subtracts points.
					ratio = 1 - AppState.PupilRecords(index).lUTwpsiCq6(i) / AppState.SeventhGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				' Int floors toward negative infinity. Ratio 0.75 with a weight of 10 gives 7.5
				' and then 7 points, while ratio -0.25 gives -2.5 and then -3 points.
				points = Int(ratio * AppState.PointValues.BeginnerTime)
				total = total + points
			Else
				' Level values other than 1 to 5, such as 0, match no Case. Such an entry adds
				' nothing, and its measured value is never read.
				Select Case AppState.PupilRecords(index).euVwI0g3vB(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).lUTwpsiCq6(i) / AppState.SeventhGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						' CInt rounds to the nearest whole number, sending halves to the even
						' neighbour, unlike Int in the other branches. A product of 7.5 becomes 8
						' here but 7 under Int, and 2.5 becomes 2 under both.
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						' total is already a whole number, so wrapping the sum in Int leaves it
						' unchanged. Cases 1 and 2 therefore accumulate exactly like the other
						' cases.
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).lUTwpsiCq6(i) / AppState.SeventhGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						' Negative products also round differently here: -2.5 becomes -2 under
						' CInt, while Int in cases 3 to 5 gives -3.
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).lUTwpsiCq6(i) / AppState.SeventhGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						' The inner Int already yields a whole number, so the outer Int returns
						' the same value, and the result equals a single floor.
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).lUTwpsiCq6(i) / AppState.SeventhGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						' Levels 3, 4 and 5 differ only in which weight from AppState.PointValues
						' scales the same ratio. With ratio 0.5, weights of 20, 30 and 40 give 10,
						' 15 and 20 points.
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).lUTwpsiCq6(i) / AppState.SeventhGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Second section: flag DMX3icif26, level hu, measured b7A3dVts3u, reference
		' AppState.FirstGame.QuizLength. The weight and rounding for each level match the first section,
		' and the same holds for every section after it.
		For i = 1 To 5
			' This loop adds onto the total left by the first section. Every added amount is a
			' whole number, so the order in which sections run does not change the result.
			If AppState.PupilRecords(index).DMX3icif26(i) = True Then
				Try
					' Entry i pairs the learner's b7A3dVts3u(i) with
					' AppState.FirstGame.QuizLength(i) at the same position, so the two must line
					' up entry by entry.
					ratio = 1 - AppState.PupilRecords(index).b7A3dVts3u(i) / AppState.FirstGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				' When the flag is False, the level array hu alone picks the weight. Entry 0 of
				' these arrays is never read, because i runs from 1 to 5.
				Select Case AppState.PupilRecords(index).hu(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).b7A3dVts3u(i) / AppState.FirstGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						' With measured 3, reference 4 and an IntermediateTime of 10, ratio is
						' 0.25. The product 2.5 then rounds to 2, the even neighbour.
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).b7A3dVts3u(i) / AppState.FirstGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).b7A3dVts3u(i) / AppState.FirstGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).b7A3dVts3u(i) / AppState.FirstGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).b7A3dVts3u(i) / AppState.FirstGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Third section: flag ftNKyDPL04, level X0lKhZ8IHi, measured FclKEsMXOK, reference
		' AppState.ThirteenthGame.QuizLength.
		For i = 1 To 5
			' Like every flag check, this comparison reads ftNKyDPL04 outside the Try. A flag
			' array without an entry 5 throws to the caller instead of scoring 0.
			If AppState.PupilRecords(index).ftNKyDPL04(i) = True Then
				Try
					ratio = 1 - AppState.PupilRecords(index).FclKEsMXOK(i) / AppState.ThirteenthGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				' The level read also sits outside the Try, so a missing entry in X0lKhZ8IHi ends
				' the method with an exception.
				Select Case AppState.PupilRecords(index).X0lKhZ8IHi(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).FclKEsMXOK(i) / AppState.ThirteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).FclKEsMXOK(i) / AppState.ThirteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).FclKEsMXOK(i) / AppState.ThirteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).FclKEsMXOK(i) / AppState.ThirteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).FclKEsMXOK(i) / AppState.ThirteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Fourth section: flag nZ53MR9ToG, level vGkw0BH5tr, measured ESAwe313ui, reference
		' AppState.SecondGame.QuizLength.
		For i = 1 To 5
			If AppState.PupilRecords(index).nZ53MR9ToG(i) = True Then
				Try
					' The / operator never truncates to an integer, so measured 1 over reference 4
					' yields 0.25 and then ratio 0.75, even when both values are whole numbers.
					ratio = 1 - AppState.PupilRecords(index).ESAwe313ui(i) / AppState.SecondGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				Select Case AppState.PupilRecords(index).vGkw0BH5tr(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).ESAwe313ui(i) / AppState.SecondGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).ESAwe313ui(i) / AppState.SecondGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).ESAwe313ui(i) / AppState.SecondGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).ESAwe313ui(i) / AppState.SecondGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).ESAwe313ui(i) / AppState.SecondGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Fifth section: flag RLOwnZKN5f, level OaFwkvYQMM, measured hw, reference
		' AppState.ThirdGame.QuizLength.
		For i = 1 To 5
			' With measured values between 0 and the reference and a non-negative weight, each
			' entry adds between 0 and its full weight.
			If AppState.PupilRecords(index).RLOwnZKN5f(i) = True Then
				Try
					ratio = 1 - AppState.PupilRecords(index).hw(i) / AppState.ThirdGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				Select Case AppState.PupilRecords(index).OaFwkvYQMM(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).hw(i) / AppState.ThirdGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).hw(i) / AppState.ThirdGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).hw(i) / AppState.ThirdGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).hw(i) / AppState.ThirdGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).hw(i) / AppState.ThirdGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Sixth section: flag eKow8BSl9B, level SUPw6A9vLH, measured s5rwS1K4pH, reference
		' AppState.FifthGame.QuizLength.
		For i = 1 To 5
			If AppState.PupilRecords(index).eKow8BSl9B(i) = True Then
				Try
					ratio = 1 - AppState.PupilRecords(index).s5rwS1K4pH(i) / AppState.FifthGame.QuizLength(i)
				Catch ex As Exception
					' Setting ratio in the Catch matters: without it, ratio would keep the
					' previous entry's value, and the next line would award those points again.
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				Select Case AppState.PupilRecords(index).SUPw6A9vLH(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).s5rwS1K4pH(i) / AppState.FifthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).s5rwS1K4pH(i) / AppState.FifthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).s5rwS1K4pH(i) / AppState.FifthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).s5rwS1K4pH(i) / AppState.FifthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).s5rwS1K4pH(i) / AppState.FifthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Seventh section: flag ia, level XBiw27175H, measured Af3wDwH7wl, reference
		' AppState.TenthGame.QuizLength.
		For i = 1 To 5
			If AppState.PupilRecords(index).ia(i) = True Then
				Try
					ratio = 1 - AppState.PupilRecords(index).Af3wDwH7wl(i) / AppState.TenthGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				' A measured value of 0 gives a ratio of exactly 1. The entry then earns the whole
				' BeginnerTime weight, the most this branch can give when measured values are not
				' negative.
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				Select Case AppState.PupilRecords(index).XBiw27175H(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).Af3wDwH7wl(i) / AppState.TenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).Af3wDwH7wl(i) / AppState.TenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).Af3wDwH7wl(i) / AppState.TenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).Af3wDwH7wl(i) / AppState.TenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).Af3wDwH7wl(i) / AppState.TenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Eighth section: flag Ap4wL0aQhy, level mkYwoJh7Wv, measured k4JwYHx0ft, reference
		' AppState.EighthGame.QuizLength.
		For i = 1 To 5
			If AppState.PupilRecords(index).Ap4wL0aQhy(i) = True Then
				Try
					ratio = 1 - AppState.PupilRecords(index).k4JwYHx0ft(i) / AppState.EighthGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				Select Case AppState.PupilRecords(index).mkYwoJh7Wv(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).k4JwYHx0ft(i) / AppState.EighthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						' For any product, CInt never gives less than Int and at most one more.
						' Levels 1 and 2 can therefore score one point above what the same product
						' earns under levels 3 to 5.
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).k4JwYHx0ft(i) / AppState.EighthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).k4JwYHx0ft(i) / AppState.EighthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).k4JwYHx0ft(i) / AppState.EighthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).k4JwYHx0ft(i) / AppState.EighthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Ninth section: flag pj3wCciHLM, level uB7wv8Br8P, measured QwvwOakcbC, reference
		' AppState.NinthGame.QuizLength.
		For i = 1 To 5
			If AppState.PupilRecords(index).pj3wCciHLM(i) = True Then
				Try
					ratio = 1 - AppState.PupilRecords(index).QwvwOakcbC(i) / AppState.NinthGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				' An entry whose level matches no Case leaves total as it was. Because points is
				' reassigned on every scoring path before total is updated, the previous entry's
				' points are not added twice.
				Select Case AppState.PupilRecords(index).uB7wv8Br8P(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).QwvwOakcbC(i) / AppState.NinthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).QwvwOakcbC(i) / AppState.NinthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).QwvwOakcbC(i) / AppState.NinthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).QwvwOakcbC(i) / AppState.NinthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).QwvwOakcbC(i) / AppState.NinthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Tenth section: flag TU4wFQVL3P, level jupKe3FcQQ, measured KmawzosRRR, reference
		' AppState.TwelfthGame.QuizLength.
		For i = 1 To 5
			If AppState.PupilRecords(index).TU4wFQVL3P(i) = True Then
				Try
					ratio = 1 - AppState.PupilRecords(index).KmawzosRRR(i) / AppState.TwelfthGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				Select Case AppState.PupilRecords(index).jupKe3FcQQ(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).KmawzosRRR(i) / AppState.TwelfthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						' CInt throws when the product lies outside the Integer range. That throw
						' is not inside the Try, so it leaves the method and no partial total is
						' returned.
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).KmawzosRRR(i) / AppState.TwelfthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).KmawzosRRR(i) / AppState.TwelfthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).KmawzosRRR(i) / AppState.TwelfthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).KmawzosRRR(i) / AppState.TwelfthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Eleventh section: flag mGAKcKlox7, level rYvKS6jDIE, measured ie, reference
		' AppState.FourteenthGame.QuizLength.
		For i = 1 To 5
			' total has no lower or upper clamp. Measured values above their references push it
			' down, and the running value can go below 0 partway through the sections.
			If AppState.PupilRecords(index).mGAKcKlox7(i) = True Then
				Try
					ratio = 1 - AppState.PupilRecords(index).ie(i) / AppState.FourteenthGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				Select Case AppState.PupilRecords(index).rYvKS6jDIE(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).ie(i) / AppState.FourteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).ie(i) / AppState.FourteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).ie(i) / AppState.FourteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).ie(i) / AppState.FourteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).ie(i) / AppState.FourteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' Twelfth section: flag FZnKqAaBxd, level CdlKOtvjAL, measured GfJKUxqapo, reference
		' AppState.FifteenthGame.QuizLength.
		For i = 1 To 5
			' This is the last section. Once its five entries are added, total holds the sum of
			' the points from every scored entry across all twelve sections.
			If AppState.PupilRecords(index).FZnKqAaBxd(i) = True Then
				Try
					ratio = 1 - AppState.PupilRecords(index).GfJKUxqapo(i) / AppState.FifteenthGame.QuizLength(i)
				Catch ex As Exception
					ratio = 0
				End Try
				points = Int(Int(ratio * AppState.PointValues.BeginnerTime))
				total = total + points
			Else
				Select Case AppState.PupilRecords(index).CdlKOtvjAL(i)
					Case 1
						Try
							ratio = 1 - AppState.PupilRecords(index).GfJKUxqapo(i) / AppState.FifteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.IntermediateTime)
						total = Int(total + points)
					Case 2
						Try
							ratio = 1 - AppState.PupilRecords(index).GfJKUxqapo(i) / AppState.FifteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = CInt(ratio * AppState.PointValues.AdvancedTime)
						total = Int(total + points)
					Case 3
						Try
							ratio = 1 - AppState.PupilRecords(index).GfJKUxqapo(i) / AppState.FifteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.ExpertTime))
						total = total + points
					Case 4
						Try
							ratio = 1 - AppState.PupilRecords(index).GfJKUxqapo(i) / AppState.FifteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.MasterTime))
						total = total + points
					Case 5
						Try
							ratio = 1 - AppState.PupilRecords(index).GfJKUxqapo(i) / AppState.FifteenthGame.QuizLength(i)
						Catch ex As Exception
							ratio = 0
						End Try
						points = Int(Int(ratio * AppState.PointValues.GrandMasterTime))
						total = total + points
				End Select
			End If
		Next
		' The returned Double holds a whole number. It is 0 when no entry has a True flag or a
		' level from 1 to 5, or when every scored entry rounds to 0 points.
		Return total
	End Function

End Class
End Namespace
