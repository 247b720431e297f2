Namespace BrainSchool
Partial Public Class frmNumberPatterns
    Inherits KeypadRoundForm(Of frmNumberPatterns)

    ''' <summary>
    ''' Fills roundPatterns(pos) with a random pattern for the current user's level: shown terms go to
    ''' patternquestion (three on level 1, four above) and the term that follows them goes to
    ''' patternanswer. pos must be a valid index into roundPatterns. A level outside 1 to 5 matches no
    ''' case, so the entry keeps whatever it held.
    ''' </summary>
    Private Sub GenerateNumberPattern(ByVal pos As Integer)
        ' All four locals are Integers, so each Double that Int returns is converted on
        ' assignment; Int has already dropped the fraction, so nothing rounds. c is set only by
        ' the level 2 addition forms, and a only by the addition/multiplication forms.
        Dim i, facti, c, a As Integer
        ' Each call reads the level once, makes one random draw to choose a form, then one to
        ' three more draws for that form's values. Level 1 offers two forms, level 2 five, and
        ' levels 3 to 5 ten each, all equally likely.
        Select Case modGlobals.CurrentUser.Settings.Level
            ' Level 1 uses only a constant step, climbing in one form and falling in the other.
            Case 1
                ' Int(Rnd() * n + 1) picks 1 to n with equal odds. Int floors before the Integer
                ' assignment, so the conversion never rounds up to n+1.
                Select Case Int(Rnd() * 2 + 1) ' first or second form of addition+1
                    ' Forward form: the shown terms climb by facti, and the answer is one more
                    ' climb.
                    Case 1
                        ' i and facti each run 1 to 5, so the largest shown term is 5+2*5 = 15 and
                        ' the largest answer is 20.
                        i = Int(Rnd() * 5) + 1
                        facti = Int(Rnd() * 5) + 1
                        ' Every term, the last one included, is followed by termSeparators(separatorIndex).
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i + facti) & termSeparators(separatorIndex) & _
                                    (i + 2 * facti) & termSeparators(separatorIndex)
                        ' i=2, facti=3 shows 2, 5, 8 with the answer 11. The reverse form below
                        ' would show 11, 8, 5 with the answer 2.
                        roundPatterns(pos).patternanswer = CStr(i + 3 * facti)
                    ' Backward form: the first shown term is the value the forward form would ask
                    ' for, and the player must step down once more to reach the start value i.
                    Case 2
                        i = Int(Rnd() * 5) + 1
                        facti = Int(Rnd() * 5) + 1
                        roundPatterns(pos).patternquestion = _
                                    (i + 3 * facti) & termSeparators(separatorIndex) & _
                                    (i + 2 * facti) & termSeparators(separatorIndex) & _
                                    (i + facti) & termSeparators(separatorIndex)
                        ' The answer is i, so it is always between 1 and 5.
                        roundPatterns(pos).patternanswer = CStr(i)
                End Select
            ' Level 2 adds doubling, halving, larger fixed steps and gaps that double.
            Case 2
                ' Rnd() * 5 + 1 lies in [1, 6), so Int gives 1 to 5 and every Case below can be
                ' drawn. The same shape with 10 picks among ten forms at levels 3 to 5.
                Select Case Int(Rnd() * 5 + 1) 'select type +1
                    Case 1 'multiplier
                        i = Int(Rnd() * 5) + 1
                        ' Doubling from i = 1 to 5, so the answer 16i is at most 80.
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i * 2) & termSeparators(separatorIndex) & _
                                    (i * 4) & termSeparators(separatorIndex) & _
                                    (i * 8) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * 16)
                        ' The question and answer are already stored when toGetHelp runs, and
                        ' nothing follows the Select. This method therefore ends with the same
                        ' pattern whichever value toGetHelp returns.
                        If toGetHelp() = True Then
                            Exit Sub
                        End If
                    ' Halving form: the terms run 16i, 8i, 4i, 2i and the answer is i. i=3 shows
                    ' 48, 24, 12, 6 and expects 3.
                    Case 2
                        i = Int(Rnd() * 5) + 1
                        roundPatterns(pos).patternquestion = _
                                    (i * 16) & termSeparators(separatorIndex) & _
                                    (i * 8) & termSeparators(separatorIndex) & _
                                    (i * 4) & termSeparators(separatorIndex) & _
                                    (i * 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i)
                    Case 3 'addition
                        ' i runs 1 to 10 and the step c runs 5 to 9, so the answer i+4c is at most
                        ' 10+36 = 46. i=4, c=6 shows 4, 10, 16, 22 and expects 28.
                        i = Int(Rnd() * 10) + 1
                        c = Int(Rnd() * 5) + 5
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i + c) & termSeparators(separatorIndex) & _
                                    (i + 2 * c) & termSeparators(separatorIndex) & _
                                    (i + 3 * c) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i + 4 * c)
                    ' The same values read from the top down: the first shown term is i+4c, and
                    ' the answer is the start value i, 1 to 10.
                    Case 4 'addition reverse
                        i = Int(Rnd() * 10) + 1
                        c = Int(Rnd() * 5) + 5
                        roundPatterns(pos).patternquestion = _
                                    (i + 4 * c) & termSeparators(separatorIndex) & _
                                    (i + 3 * c) & termSeparators(separatorIndex) & _
                                    (i + 2 * c) & termSeparators(separatorIndex) & _
                                    (i + c) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i)
                    Case 5 'addition/multiplication
                        ' i runs 1 to 3, and facti decides whether the first power of two is 4 or
                        ' 8.
                        i = Int(Rnd() * 3) + 1
                        facti = Int(Rnd() * 2) + 1
                        ' a runs -5 to 4. With i=1, facti=1 and a=-5 the first term is -1, so
                        ' terms here can be negative.
                        a = Int(Rnd() * 10) - 5
                        ' Each term is i times a power of two plus a fixed offset a, so the gaps
                        ' double rather than the terms. i=3, facti=1, a=-2 gives 10, 22, 46, 94
                        ' (gaps 12, 24, 48) and the answer 190. The ^ result is a Double, but
                        ' every term is whole, so it prints with no decimal point.
                        roundPatterns(pos).patternquestion = _
                                    (i * 2 ^ (1 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (2 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (3 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (4 + facti) + a) & termSeparators(separatorIndex)
                        ' The answer adds a gap twice the last one. The largest comes from i=3,
                        ' facti=2, a=4: 3*128+4 = 388.
                        roundPatterns(pos).patternanswer = CStr(i * 2 ^ (5 + facti) + a)
                End Select
            ' Level 3 chooses among squares, square offsets, powers of two with an offset,
            ' alternating ×2 and ×3 steps, and triangular numbers. Most of these have a forward
            ' and a backward variant.
            Case 3
                Select Case Int(Rnd() * 10 + 1) 'select type +1
                    Case 1 ' power of
                        ' i runs 1 to 6, so the largest answer is (6+4)^2 = 100. ^ returns a
                        ' Double, but squares of whole numbers print as whole numbers.
                        i = Int(Rnd() * 6) + 1
                        ' Squares of i to i+3. i=3 gives 9, 16, 25, 36 and the answer 49.
                        roundPatterns(pos).patternquestion = _
                                    ((i + 0) ^ 2) & termSeparators(separatorIndex) & _
                                    ((i + 1) ^ 2) & termSeparators(separatorIndex) & _
                                    ((i + 2) ^ 2) & termSeparators(separatorIndex) & _
                                    ((i + 3) ^ 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr((i + 4) ^ 2)
                        If toGetHelp() = True Then
                            Exit Sub
                        End If
                    ' Backward squares: i=3 shows 49, 36, 25, 16 and expects 9, so the answer
                    ' ranges from 1 to 36.
                    Case 2 'power of reverse
                        i = Int(Rnd() * 6) + 1
                        roundPatterns(pos).patternquestion = _
                                    ((i + 4) ^ 2) & termSeparators(separatorIndex) & _
                                    ((i + 3) ^ 2) & termSeparators(separatorIndex) & _
                                    ((i + 2) ^ 2) & termSeparators(separatorIndex) & _
                                    ((i + 1) ^ 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr((i + 0) ^ 2)
                        If toGetHelp() = True Then
                            Exit Sub
                        End If
                    Case 3 'sequence
                        ' i runs 1 to 19, so the answer i+16 ranges from 17 to 35.
                        i = Int(Rnd() * 19) + 1
                        ' The offsets 0, 1, 4, 9 are squares, so the next offset is 16. i=5 gives
                        ' 5, 6, 9, 14 and the answer 21.
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i + 1) & termSeparators(separatorIndex) & _
                                    (i + 4) & termSeparators(separatorIndex) & _
                                    (i + 9) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i + 16)
                    ' The offsets are read from 16 down to 1, so the gaps shrink 7, 5, 3 and the
                    ' next gap is 1. i=5 shows 21, 14, 9, 6 and expects 5.
                    Case 4 'sequence reverse
                        i = Int(Rnd() * 19) + 1
                        roundPatterns(pos).patternquestion = _
                                    (i + 16) & termSeparators(separatorIndex) & _
                                    (i + 9) & termSeparators(separatorIndex) & _
                                    (i + 4) & termSeparators(separatorIndex) & _
                                    (i + 1) & termSeparators(separatorIndex)
                        ' The answer is the start value i, 1 to 19.
                        roundPatterns(pos).patternanswer = CStr(i)
                    Case 5 'sequence invert
                        ' i runs 25 to 43, so the smallest value, i-16, is at least 9 and no term
                        ' falls below zero.
                        i = Int(Rnd() * 19) + 25
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i - 1) & termSeparators(separatorIndex) & _
                                    (i - 4) & termSeparators(separatorIndex) & _
                                    (i - 9) & termSeparators(separatorIndex)
                        ' The square offsets are subtracted from i. i=30 shows 30, 29, 26, 21 and
                        ' expects 14: the gaps grow 1, 3, 5 and the next is 7.
                        roundPatterns(pos).patternanswer = CStr(i - 16)
                    ' This is the backward form of the one above. The terms climb from i-16 toward
                    ' i with gaps 7, 5, 3, so the answer is i itself, 25 to 43.
                    Case 6 'sequence invert reverse
                        i = Int(Rnd() * 19) + 25
                        roundPatterns(pos).patternquestion = _
                                    (i - 16) & termSeparators(separatorIndex) & _
                                    (i - 9) & termSeparators(separatorIndex) & _
                                    (i - 4) & termSeparators(separatorIndex) & _
                                    (i - 1) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i)
                    Case 7 'addition/multiplication
                        ' Same shape as the level 2 addition/multiplication form, but i runs 2 to
                        ' 4 instead of 1 to 3.
                        i = Int(Rnd() * 3) + 2
                        facti = Int(Rnd() * 2) + 1
                        ' i starts at 2 here, so the smallest term is 2*4-5 = 3 and every term
                        ' stays positive.
                        a = Int(Rnd() * 10) - 5
                        roundPatterns(pos).patternquestion = _
                                    (i * 2 ^ (1 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (2 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (3 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (4 + facti) + a) & termSeparators(separatorIndex)
                        ' The largest answer comes from i=4, facti=2, a=4: 4*128+4 = 516.
                        roundPatterns(pos).patternanswer = CStr(i * 2 ^ (5 + facti) + a)
                    ' Backward form: the terms fall, and the answer is the smallest value,
                    ' i*2^(1+facti)+a. i=2, facti=1, a=-5 shows 123, 59, 27, 11 and expects 3,
                    ' with the gaps halving from 64 down to 8.
                    Case 8 'addition/multiplication reverse
                        i = Int(Rnd() * 3) + 2
                        facti = Int(Rnd() * 2) + 1
                        a = Int(Rnd() * 10) - 5
                        roundPatterns(pos).patternquestion = _
                                    (i * 2 ^ (5 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (4 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (3 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (2 + facti) + a) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * 2 ^ (1 + facti) + a)


                    Case 9 ' multiplier
                        ' i runs 3 to 9, so the answer 36i ranges from 108 to 324. At level 3 this
                        ' form has no backward variant.
                        i = Int(Rnd() * 7) + 3
                        ' The multipliers alternate 2 and 3, so the answer is 36i. i=4 gives 4, 8,
                        ' 24, 48 and the answer 144.
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i * 2) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3 * 2) & termSeparators(separatorIndex)
                        ' 2*3*2*3 is 36, and every product stays a small Integer, far from
                        ' overflow.
                        roundPatterns(pos).patternanswer = CStr(i * 2 * 3 * 2 * 3)
                    Case 10 'sequence
                        ' i runs 1 to 5, so the answer ranges from 15 to 45. The gaps between
                        ' terms are i+1, i+2, i+3, and the next gap is i+4.
                        i = Int(Rnd() * 5) + 1
                        ' Triangular numbers n(n+1)/2 for n = i to i+3. n(n+1) is always even, so
                        ' the Double from / is whole. i=2 gives 3, 6, 10, 15 and the answer 21.
                        roundPatterns(pos).patternquestion = _
                                  ((i + 0) * (i + 1 + 0) / 2) & termSeparators(separatorIndex) & _
                                  ((i + 1) * (i + 1 + 1) / 2) & termSeparators(separatorIndex) & _
                                  ((i + 2) * (i + 1 + 2) / 2) & termSeparators(separatorIndex) & _
                                  ((i + 3) * (i + 1 + 3) / 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr((i + 4) * (i + 1 + 4) / 2)
                End Select

            ' Level 4 draws among ten forms, and each forward form here is followed by its
            ' backward twin in the next Case.
            Case 4
                Select Case Int(Rnd() * 10 + 1) 'select type +1
                    Case 1 ' multiplier
                        ' i runs 2 to 5, so the answer 81i ranges from 162 to 405.
                        i = Int(Rnd() * 4) + 2
                        ' Each step multiplies by 3, so the answer is 81i. i=2 gives 2, 6, 18, 54
                        ' and the answer 162.
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i * 3) & termSeparators(separatorIndex) & _
                                    (i * 3 * 3) & termSeparators(separatorIndex) & _
                                    (i * 3 * 3 * 3) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * 3 * 3 * 3 * 3)
                    ' Backward ×3 form: i=2 shows 162, 54, 18, 6 and expects 2.
                    Case 2 'multiplier reverse
                        i = Int(Rnd() * 4) + 2
                        roundPatterns(pos).patternquestion = _
                                    (i * 3 * 3 * 3 * 3) & termSeparators(separatorIndex) & _
                                    (i * 3 * 3 * 3) & termSeparators(separatorIndex) & _
                                    (i * 3 * 3) & termSeparators(separatorIndex) & _
                                    (i * 3) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i)
                    Case 3 'multiplication
                        ' i is only ever 2 or 3, so this form can produce just two different
                        ' patterns.
                        i = Int(Rnd() * 2) + 2
                        ' Powers of i from 1 to 4, with i^5 as the answer: 32 for i=2 and 243 for
                        ' i=3.
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i * i) & termSeparators(separatorIndex) & _
                                    (i * i * i) & termSeparators(separatorIndex) & _
                                    (i * i * i * i) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * i * i * i * i)
                    Case 4 'multiplication reverse
                        i = Int(Rnd() * 2) + 2
                        ' Each step down divides by i, so the term after i^2 is i itself.
                        roundPatterns(pos).patternquestion = _
                                    (i * i * i * i * i) & termSeparators(separatorIndex) & _
                                    (i * i * i * i) & termSeparators(separatorIndex) & _
                                    (i * i * i) & termSeparators(separatorIndex) & _
                                    (i * i) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i)

                    Case 5 'addtion/multiplication
                        ' i runs 5 to 7 and facti 2 to 3, so the first power of two is 8 or 16 and
                        ' the terms are much larger than at level 3.
                        i = Int(Rnd() * 3) + 5
                        facti = Int(Rnd() * 2) + 2
                        ' a runs -10 to 9 here and -5 to 14 in the reverse form below. With i=7
                        ' and facti=3 the largest answer is 7*256+9 = 1801.
                        a = Int(Rnd() * 20) - 10
                        ' With a = 0, i=5 and facti=2, the terms are 40, 80, 160, 320 and the
                        ' answer is 640. Any a shifts every term and the answer by the same
                        ' amount, so the gaps still double.
                        roundPatterns(pos).patternquestion = _
                                    (i * 2 ^ (1 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (2 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (3 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (4 + facti) + a) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * 2 ^ (5 + facti) + a)
                    Case 6 'addition/multiplication reverse
                        i = Int(Rnd() * 3) + 5
                        facti = Int(Rnd() * 2) + 2
                        ' The backward form draws a from a different range, -5 to 14. Its smallest
                        ' term, which is the answer, is therefore at least 5*8-5 = 35.
                        a = Int(Rnd() * 20) - 5
                        roundPatterns(pos).patternquestion = _
                                    (i * 2 ^ (5 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (4 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (3 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (2 + facti) + a) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * 2 ^ (1 + facti) + a)
                    Case 7 ' multiplier
                        ' i runs 6 to 10, so the answer 36i is at most 360.
                        i = Int(Rnd() * 5) + 6
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i * 2) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3 * 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * 2 * 3 * 2 * 3)
                    ' Backward ×2, ×3 form: i=6 shows 216, 72, 36, 12 and expects 6.
                    Case 8 ' multiplier reverse
                        i = Int(Rnd() * 5) + 6
                        roundPatterns(pos).patternquestion = _
                                    (i * 2 * 3 * 2 * 3) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3 * 2) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3) & termSeparators(separatorIndex) & _
                                    (i * 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i)

                    Case 9 ' addition
                        ' i runs 3 to 7, so the answer (i+4)(i+5)/2 is at most 66.
                        i = Int(Rnd() * 5) + 3
                        ' Triangular numbers again, starting higher: i=3 shows 6, 10, 15, 21 and
                        ' expects 28.
                        roundPatterns(pos).patternquestion = _
                                    ((i + 0) * (i + 1 + 0) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 1) * (i + 1 + 1) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 2) * (i + 1 + 2) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 3) * (i + 1 + 3) / 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr((i + 4) * (i + 1 + 4) / 2)
                    ' Backward triangular form: the terms fall, and the answer is i(i+1)/2, from 6
                    ' to 28. i=3 shows 28, 21, 15, 10 and expects 6.
                    Case 10 'addition reverse
                        i = Int(Rnd() * 5) + 3
                        roundPatterns(pos).patternquestion = _
                                    ((i + 4) * (i + 1 + 4) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 3) * (i + 1 + 3) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 2) * (i + 1 + 2) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 1) * (i + 1 + 1) / 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr((i + 0) * (i + 1 + 0) / 2)

                End Select

            ' Level 5 keeps level 4's ten forms in the same Case order. It draws i from wider
            ' ranges in most of them, and in Cases 5 and 6 widens only the offset a.
            Case 5
                Select Case Int(Rnd() * 10 + 1) 'select type +1
                    Case 1 ' multiplier
                        ' i runs 6 to 19, so the answer 81i reaches 1539.
                        i = Int(Rnd() * 14) + 6
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i * 3) & termSeparators(separatorIndex) & _
                                    (i * 3 * 3) & termSeparators(separatorIndex) & _
                                    (i * 3 * 3 * 3) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * 3 * 3 * 3 * 3)
                    ' Backward ×3 form: i=6 shows 486, 162, 54, 18 and expects 6.
                    Case 2 ' multiplier reverse
                        i = Int(Rnd() * 14) + 6
                        roundPatterns(pos).patternquestion = _
                                    (i * 3 * 3 * 3 * 3) & termSeparators(separatorIndex) & _
                                    (i * 3 * 3 * 3) & termSeparators(separatorIndex) & _
                                    (i * 3 * 3) & termSeparators(separatorIndex) & _
                                    (i * 3) & termSeparators(separatorIndex)
                        ' The answer is the start value i, 6 to 19.
                        roundPatterns(pos).patternanswer = CStr(i)
                    Case 3 ' power of
                        ' i runs 2 to 4, so the answer i^5 reaches 1024.
                        i = Int(Rnd() * 3) + 2
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i * i) & termSeparators(separatorIndex) & _
                                    (i * i * i) & termSeparators(separatorIndex) & _
                                    (i * i * i * i) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * i * i * i * i)
                    ' Backward powers: i=4 shows 1024, 256, 64, 16 and expects 4.
                    Case 4 'power of reverse
                        i = Int(Rnd() * 3) + 2
                        roundPatterns(pos).patternquestion = _
                                    (i * i * i * i * i) & termSeparators(separatorIndex) & _
                                    (i * i * i * i) & termSeparators(separatorIndex) & _
                                    (i * i * i) & termSeparators(separatorIndex) & _
                                    (i * i) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i)
                    Case 5 ' addition/multiplication
                        ' i and facti keep level 4's ranges here; only the offset a widens.
                        i = Int(Rnd() * 3) + 5
                        facti = Int(Rnd() * 2) + 2
                        ' a runs -10 to 19 here and -5 to 24 in the reverse form below.
                        a = Int(Rnd() * 30) - 10
                        roundPatterns(pos).patternquestion = _
                                    (i * 2 ^ (1 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (2 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (3 + facti) + a) & termSeparators(separatorIndex) & _
                                    (i * 2 ^ (4 + facti) + a) & termSeparators(separatorIndex)
                        ' The largest answer comes from i=7, facti=3, a=19: 7*256+19 = 1811.
                        roundPatterns(pos).patternanswer = CStr(i * 2 ^ (5 + facti) + a)
                    Case 6 'addition/multiplication reverse
                        i = Int(Rnd() * 3) + 5
                        facti = Int(Rnd() * 2) + 2
                        ' The backward form shifts a to -5 to 24. The smallest answer is then
                        ' 5*8-5 = 35, and the largest shown term is 7*256+24 = 1816.
                        a = Int(Rnd() * 30) - 5
                        roundPatterns(pos).patternquestion = _
                                       (i * 2 ^ (5 + facti) + a) & termSeparators(separatorIndex) & _
                                       (i * 2 ^ (4 + facti) + a) & termSeparators(separatorIndex) & _
                                       (i * 2 ^ (3 + facti) + a) & termSeparators(separatorIndex) & _
                                       (i * 2 ^ (2 + facti) + a) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * 2 ^ (1 + facti) + a)
                    Case 7 ' multiplier
                        ' i runs 8 to 19, so the answer 36i reaches 684.
                        i = Int(Rnd() * 12) + 8
                        roundPatterns(pos).patternquestion = _
                                    i & termSeparators(separatorIndex) & _
                                    (i * 2) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3 * 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i * 2 * 3 * 2 * 3)
                    ' Backward ×2, ×3 form with i from 8 to 19: i=8 shows 288, 96, 48, 16 and
                    ' expects 8.
                    Case 8 'multiplier reverse
                        i = Int(Rnd() * 12) + 8
                        roundPatterns(pos).patternquestion = _
                                    (i * 2 * 3 * 2 * 3) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3 * 2) & termSeparators(separatorIndex) & _
                                    (i * 2 * 3) & termSeparators(separatorIndex) & _
                                    (i * 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr(i)
                    Case 9 ' addition
                        ' i runs 5 to 13, so the largest answer is 17*18/2 = 153.
                        i = Int(Rnd() * 9) + 5
                        roundPatterns(pos).patternquestion = _
                                    ((i + 0) * (i + 1 + 0) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 1) * (i + 1 + 1) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 2) * (i + 1 + 2) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 3) * (i + 1 + 3) / 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr((i + 4) * (i + 1 + 4) / 2)
                    ' Backward triangular form: i=5 shows 45, 36, 28, 21 and expects 15, and
                    ' answers range from 15 to 91.
                    Case 10
                        i = Int(Rnd() * 9) + 5
                        roundPatterns(pos).patternquestion = _
                                    ((i + 4) * (i + 1 + 4) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 3) * (i + 1 + 3) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 2) * (i + 1 + 2) / 2) & termSeparators(separatorIndex) & _
                                    ((i + 1) * (i + 1 + 1) / 2) & termSeparators(separatorIndex)
                        roundPatterns(pos).patternanswer = CStr((i + 0) * (i + 1 + 0) / 2)
                End Select
        End Select
    End Sub


End Class
End Namespace
