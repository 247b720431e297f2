Imports Imaging
Imports StringDecoder

Namespace GameConfig
Module DefaultsLoader
    ''' <summary>
    ''' Writes the default settings for every grid at levels 1 through 5. Index 0 is never written,
    ''' so each per-level array on these grids needs an upper bound of at least 5, or the first
    ''' write past its end throws IndexOutOfRangeException. Every value here is a constant, so
    ''' calling this again puts each assigned field back to the same state and overwrites anything
    ''' changed since. Fields this method does not assign keep whatever value they already had.
    ''' </summary>
    Public Sub LoadDefaults()
        AppState.SizeGrids()

        ' The six times fall from beginner to grand master. Each of the first four is half the one
        ' before it (1000, 500, 250, 125), and the last two drop to 50 and 10 instead of
        ' continuing to halve. Only these six fields of CellBounds are written.
        AppState.CellBounds.BeginnerTime = 1000
        AppState.CellBounds.IntermediateTime = 500
        AppState.CellBounds.AdvancedTime = 250
        AppState.CellBounds.ExpertTime = 125
        AppState.CellBounds.MasterTime = 50
        AppState.CellBounds.GrandMasterTime = 10

        ' In every grid here, MaxNumber and MinNumber get the same value at each level, so a
        ' sentence built from both repeats a single number.
        AppState.FirstGrid.MaxNumber(1) = 15
        AppState.FirstGrid.MinNumber(1) = 15
        AppState.FirstGrid.QuizLength(1) = 50
        ' TargetNumber is set to -1 at every level of this grid. Nothing in this method reads it
        ' for this grid, unlike SixthGrid, where Answer is built from the target.
        AppState.FirstGrid.TargetNumber(1) = -1
        ' MathSentence is built once, at this line, by joining MaxNumber, a fixed TextCodec
        ' separator and MinNumber. It is a snapshot: changing MaxNumber or MinNumber later leaves
        ' the text stale until it is rebuilt. Keep the number assignments above the sentence that
        ' reads them. With 15 and 15, the sentence is "15", then the separator, then "15".
        AppState.FirstGrid.MathSentence(1) = CStr(AppState.FirstGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGrid.MinNumber(1))
        ' QuizString is likewise a snapshot, made of QuizLength followed by a fixed TextCodec
        ' suffix. With QuizLength 50, the text starts with "50". Changing QuizLength after this
        ' line does not update it.
        AppState.FirstGrid.QuizString(1) = CStr(AppState.FirstGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        ' Answer is the same fixed TextCodec text at every level of every grid except SixthGrid.
        AppState.FirstGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.FirstGrid.MaxNumber(2) = 20
        AppState.FirstGrid.MinNumber(2) = 20
        AppState.FirstGrid.QuizLength(2) = 70
        AppState.FirstGrid.TargetNumber(2) = -1
        AppState.FirstGrid.MathSentence(2) = CStr(AppState.FirstGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGrid.MinNumber(2))
        AppState.FirstGrid.QuizString(2) = CStr(AppState.FirstGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.FirstGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.FirstGrid.MaxNumber(3) = 30
        AppState.FirstGrid.MinNumber(3) = 30
        AppState.FirstGrid.QuizLength(3) = 110
        AppState.FirstGrid.TargetNumber(3) = -1
        AppState.FirstGrid.MathSentence(3) = CStr(AppState.FirstGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGrid.MinNumber(3))
        AppState.FirstGrid.QuizString(3) = CStr(AppState.FirstGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.FirstGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FirstGrid.MaxNumber(4) = 40
        AppState.FirstGrid.MinNumber(4) = 40
        AppState.FirstGrid.QuizLength(4) = 150
        AppState.FirstGrid.TargetNumber(4) = -1
        AppState.FirstGrid.MathSentence(4) = CStr(AppState.FirstGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGrid.MinNumber(4))
        AppState.FirstGrid.QuizString(4) = CStr(AppState.FirstGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.FirstGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.FirstGrid.MaxNumber(5) = 50
        AppState.FirstGrid.MinNumber(5) = 50
        AppState.FirstGrid.QuizLength(5) = 240
        AppState.FirstGrid.TargetNumber(5) = -1
        AppState.FirstGrid.MathSentence(5) = CStr(AppState.FirstGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGrid.MinNumber(5))
        AppState.FirstGrid.QuizString(5) = CStr(AppState.FirstGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.FirstGrid.Answer(5) = TextCodec.GetString("LQA=")
        ' CustomQuestion is True only at level 1, and only in FirstGrid, TwelfthGrid,
        ' ThirteenthGrid, FourthGrid, TenthGrid and EleventhGrid. Every other grid and level is
        ' set to False.
        AppState.FirstGrid.CustomQuestion(1) = True
        AppState.FirstGrid.CustomQuestion(2) = False
        AppState.FirstGrid.CustomQuestion(3) = False
        AppState.FirstGrid.CustomQuestion(4) = False
        AppState.FirstGrid.CustomQuestion(5) = False

        ' TwelfthGrid never assigns TargetNumber at any level, so those slots keep their earlier
        ' values. The range stays at 30 from level 3 upward, and only the quiz length keeps
        ' growing: 180, 350, 420.
        AppState.TwelfthGrid.MaxNumber(1) = 15
        AppState.TwelfthGrid.MinNumber(1) = 15
        AppState.TwelfthGrid.QuizLength(1) = 50
        AppState.TwelfthGrid.MathSentence(1) = CStr(AppState.TwelfthGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGrid.MinNumber(1))
        AppState.TwelfthGrid.QuizString(1) = CStr(AppState.TwelfthGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.TwelfthGrid.MaxNumber(2) = 20
        AppState.TwelfthGrid.MinNumber(2) = 20
        AppState.TwelfthGrid.QuizLength(2) = 75
        AppState.TwelfthGrid.MathSentence(2) = CStr(AppState.TwelfthGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGrid.MinNumber(2))
        AppState.TwelfthGrid.QuizString(2) = CStr(AppState.TwelfthGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.TwelfthGrid.MaxNumber(3) = 30
        AppState.TwelfthGrid.MinNumber(3) = 30
        AppState.TwelfthGrid.QuizLength(3) = 180
        AppState.TwelfthGrid.MathSentence(3) = CStr(AppState.TwelfthGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGrid.MinNumber(3))
        AppState.TwelfthGrid.QuizString(3) = CStr(AppState.TwelfthGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.TwelfthGrid.MaxNumber(4) = 30
        AppState.TwelfthGrid.MinNumber(4) = 30
        AppState.TwelfthGrid.QuizLength(4) = 350
        AppState.TwelfthGrid.MathSentence(4) = CStr(AppState.TwelfthGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGrid.MinNumber(4))
        AppState.TwelfthGrid.QuizString(4) = CStr(AppState.TwelfthGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.TwelfthGrid.MaxNumber(5) = 30
        AppState.TwelfthGrid.MinNumber(5) = 30
        AppState.TwelfthGrid.QuizLength(5) = 420
        AppState.TwelfthGrid.MathSentence(5) = CStr(AppState.TwelfthGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGrid.MinNumber(5))
        AppState.TwelfthGrid.QuizString(5) = CStr(AppState.TwelfthGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.TwelfthGrid.CustomQuestion(1) = True
        AppState.TwelfthGrid.CustomQuestion(2) = False
        AppState.TwelfthGrid.CustomQuestion(3) = False
        AppState.TwelfthGrid.CustomQuestion(4) = False
        AppState.TwelfthGrid.CustomQuestion(5) = False

        ' Level 1 of ThirteenthGrid does not assign TargetNumber, so that slot keeps whatever
        ' value it held before this method runs. Levels 2 to 5 get -1.
        AppState.ThirteenthGrid.MaxNumber(1) = 10
        AppState.ThirteenthGrid.MinNumber(1) = 10
        AppState.ThirteenthGrid.QuizLength(1) = 60
        AppState.ThirteenthGrid.MathSentence(1) = CStr(AppState.ThirteenthGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGrid.MinNumber(1))
        AppState.ThirteenthGrid.QuizString(1) = CStr(AppState.ThirteenthGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.ThirteenthGrid.MaxNumber(2) = 20
        AppState.ThirteenthGrid.MinNumber(2) = 20
        AppState.ThirteenthGrid.QuizLength(2) = 180
        AppState.ThirteenthGrid.TargetNumber(2) = -1
        AppState.ThirteenthGrid.MathSentence(2) = CStr(AppState.ThirteenthGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGrid.MinNumber(2))
        AppState.ThirteenthGrid.QuizString(2) = CStr(AppState.ThirteenthGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.ThirteenthGrid.MaxNumber(3) = 30
        AppState.ThirteenthGrid.MinNumber(3) = 30
        AppState.ThirteenthGrid.QuizLength(3) = 300
        AppState.ThirteenthGrid.TargetNumber(3) = -1
        AppState.ThirteenthGrid.MathSentence(3) = CStr(AppState.ThirteenthGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGrid.MinNumber(3))
        AppState.ThirteenthGrid.QuizString(3) = CStr(AppState.ThirteenthGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.ThirteenthGrid.MaxNumber(4) = 30
        AppState.ThirteenthGrid.MinNumber(4) = 30
        AppState.ThirteenthGrid.QuizLength(4) = 360
        AppState.ThirteenthGrid.TargetNumber(4) = -1
        AppState.ThirteenthGrid.MathSentence(4) = CStr(AppState.ThirteenthGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGrid.MinNumber(4))
        AppState.ThirteenthGrid.QuizString(4) = CStr(AppState.ThirteenthGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.ThirteenthGrid.MaxNumber(5) = 30
        AppState.ThirteenthGrid.MinNumber(5) = 30
        AppState.ThirteenthGrid.QuizLength(5) = 480
        AppState.ThirteenthGrid.TargetNumber(5) = -1
        AppState.ThirteenthGrid.MathSentence(5) = CStr(AppState.ThirteenthGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGrid.MinNumber(5))
        AppState.ThirteenthGrid.QuizString(5) = CStr(AppState.ThirteenthGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.ThirteenthGrid.CustomQuestion(1) = True
        AppState.ThirteenthGrid.CustomQuestion(2) = False
        AppState.ThirteenthGrid.CustomQuestion(3) = False
        AppState.ThirteenthGrid.CustomQuestion(4) = False
        AppState.ThirteenthGrid.CustomQuestion(5) = False

        ' SecondGrid keeps the number at 15 for all five levels and varies only the quiz length:
        ' 60, 120, 150, 180, and then 150 again at level 5.
        AppState.SecondGrid.MaxNumber(1) = 15
        AppState.SecondGrid.MinNumber(1) = 15
        AppState.SecondGrid.QuizLength(1) = 60
        AppState.SecondGrid.TargetNumber(1) = -1
        AppState.SecondGrid.MathSentence(1) = CStr(AppState.SecondGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGrid.MinNumber(1))
        AppState.SecondGrid.QuizString(1) = CStr(AppState.SecondGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.SecondGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.SecondGrid.MaxNumber(2) = 15
        AppState.SecondGrid.MinNumber(2) = 15
        AppState.SecondGrid.QuizLength(2) = 120
        AppState.SecondGrid.TargetNumber(2) = -1
        AppState.SecondGrid.MathSentence(2) = CStr(AppState.SecondGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGrid.MinNumber(2))
        AppState.SecondGrid.QuizString(2) = CStr(AppState.SecondGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.SecondGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.SecondGrid.MaxNumber(3) = 15
        AppState.SecondGrid.MinNumber(3) = 15
        AppState.SecondGrid.QuizLength(3) = 150
        AppState.SecondGrid.TargetNumber(3) = -1
        AppState.SecondGrid.MathSentence(3) = CStr(AppState.SecondGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGrid.MinNumber(3))
        AppState.SecondGrid.QuizString(3) = CStr(AppState.SecondGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.SecondGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.SecondGrid.MaxNumber(4) = 15
        AppState.SecondGrid.MinNumber(4) = 15
        AppState.SecondGrid.QuizLength(4) = 180
        AppState.SecondGrid.TargetNumber(4) = -1
        AppState.SecondGrid.MathSentence(4) = CStr(AppState.SecondGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGrid.MinNumber(4))
        AppState.SecondGrid.QuizString(4) = CStr(AppState.SecondGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.SecondGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.SecondGrid.MaxNumber(5) = 15
        AppState.SecondGrid.MinNumber(5) = 15
        AppState.SecondGrid.QuizLength(5) = 150
        AppState.SecondGrid.TargetNumber(5) = -1
        AppState.SecondGrid.MathSentence(5) = CStr(AppState.SecondGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGrid.MinNumber(5))
        AppState.SecondGrid.QuizString(5) = CStr(AppState.SecondGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.SecondGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.SecondGrid.CustomQuestion(1) = False
        AppState.SecondGrid.CustomQuestion(2) = False
        AppState.SecondGrid.CustomQuestion(3) = False
        AppState.SecondGrid.CustomQuestion(4) = False
        AppState.SecondGrid.CustomQuestion(5) = False

        ' Level 1 of ThirdGrid does not assign TargetNumber, so that slot keeps its earlier value.
        ' Levels 2 to 5 get -1. The range goes 10, 20, 30, 30 and then back to 20 at level 5,
        ' while the quiz length climbs to 600.
        AppState.ThirdGrid.MaxNumber(1) = 10
        AppState.ThirdGrid.MinNumber(1) = 10
        AppState.ThirdGrid.QuizLength(1) = 60
        AppState.ThirdGrid.MathSentence(1) = CStr(AppState.ThirdGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGrid.MinNumber(1))
        AppState.ThirdGrid.QuizString(1) = CStr(AppState.ThirdGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.ThirdGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.ThirdGrid.MaxNumber(2) = 20
        AppState.ThirdGrid.MinNumber(2) = 20
        AppState.ThirdGrid.QuizLength(2) = 90
        AppState.ThirdGrid.TargetNumber(2) = -1
        AppState.ThirdGrid.MathSentence(2) = CStr(AppState.ThirdGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGrid.MinNumber(2))
        AppState.ThirdGrid.QuizString(2) = CStr(AppState.ThirdGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.ThirdGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.ThirdGrid.MaxNumber(3) = 30
        AppState.ThirdGrid.MinNumber(3) = 30
        AppState.ThirdGrid.QuizLength(3) = 180
        AppState.ThirdGrid.TargetNumber(3) = -1
        AppState.ThirdGrid.MathSentence(3) = CStr(AppState.ThirdGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGrid.MinNumber(3))
        AppState.ThirdGrid.QuizString(3) = CStr(AppState.ThirdGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.ThirdGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.ThirdGrid.MaxNumber(4) = 30
        AppState.ThirdGrid.MinNumber(4) = 30
        AppState.ThirdGrid.QuizLength(4) = 360
        AppState.ThirdGrid.TargetNumber(4) = -1
        AppState.ThirdGrid.MathSentence(4) = CStr(AppState.ThirdGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGrid.MinNumber(4))
        AppState.ThirdGrid.QuizString(4) = CStr(AppState.ThirdGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.ThirdGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.ThirdGrid.MaxNumber(5) = 20
        AppState.ThirdGrid.MinNumber(5) = 20
        AppState.ThirdGrid.QuizLength(5) = 600
        AppState.ThirdGrid.TargetNumber(5) = -1
        AppState.ThirdGrid.MathSentence(5) = CStr(AppState.ThirdGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGrid.MinNumber(5))
        AppState.ThirdGrid.QuizString(5) = CStr(AppState.ThirdGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.ThirdGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.ThirdGrid.CustomQuestion(1) = False
        AppState.ThirdGrid.CustomQuestion(2) = False
        AppState.ThirdGrid.CustomQuestion(3) = False
        AppState.ThirdGrid.CustomQuestion(4) = False
        AppState.ThirdGrid.CustomQuestion(5) = False

        ' FourthGrid assigns only MinNumber. Its MathSentence is the bare number with no
        ' separator, for example "2" at level 1. MaxNumber and QuizLength are not touched.
        ' QuizString is the same fixed text as Answer, not a count.
        AppState.FourthGrid.MinNumber(1) = 2
        AppState.FourthGrid.MathSentence(1) = CStr(AppState.FourthGrid.MinNumber(1))
        AppState.FourthGrid.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.MinNumber(2) = 4
        AppState.FourthGrid.MathSentence(2) = CStr(AppState.FourthGrid.MinNumber(2))
        AppState.FourthGrid.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.MinNumber(3) = 8
        AppState.FourthGrid.MathSentence(3) = CStr(AppState.FourthGrid.MinNumber(3))
        AppState.FourthGrid.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.MinNumber(4) = 10
        AppState.FourthGrid.MathSentence(4) = CStr(AppState.FourthGrid.MinNumber(4))
        AppState.FourthGrid.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.MinNumber(5) = 16
        AppState.FourthGrid.MathSentence(5) = CStr(AppState.FourthGrid.MinNumber(5))
        AppState.FourthGrid.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.FourthGrid.CustomQuestion(1) = True
        AppState.FourthGrid.CustomQuestion(2) = False
        AppState.FourthGrid.CustomQuestion(3) = False
        AppState.FourthGrid.CustomQuestion(4) = False
        AppState.FourthGrid.CustomQuestion(5) = False

        ' FifthGrid assigns only QuizLength from the numeric fields. MathSentence and Answer are
        ' the same fixed text at every level. QuizString is the length plus the suffix, so 70
        ' gives text starting with "70".
        AppState.FifthGrid.QuizLength(1) = 70
        AppState.FifthGrid.MathSentence(1) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.QuizString(1) = CStr(AppState.FifthGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.FifthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.QuizLength(2) = 90
        AppState.FifthGrid.MathSentence(2) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.QuizString(2) = CStr(AppState.FifthGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.FifthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.QuizLength(3) = 120
        AppState.FifthGrid.MathSentence(3) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.QuizString(3) = CStr(AppState.FifthGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.FifthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.QuizLength(4) = 150
        AppState.FifthGrid.MathSentence(4) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.QuizString(4) = CStr(AppState.FifthGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.FifthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.QuizLength(5) = 240
        AppState.FifthGrid.MathSentence(5) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.QuizString(5) = CStr(AppState.FifthGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.FifthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.FifthGrid.CustomQuestion(1) = False
        AppState.FifthGrid.CustomQuestion(2) = False
        AppState.FifthGrid.CustomQuestion(3) = False
        AppState.FifthGrid.CustomQuestion(4) = False
        AppState.FifthGrid.CustomQuestion(5) = False

        ' SixthGrid works the other way round from the grids above. Answer is built from
        ' TargetNumber, so 24 gives "24", while MathSentence and QuizString are fixed text.
        ' Changing TargetNumber after this line leaves Answer holding the old number. The targets
        ' climb 24, 40, 60, 80, 100, which is a step of 16 and then steps of 20.
        AppState.SixthGrid.TargetNumber(1) = 24
        AppState.SixthGrid.MathSentence(1) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.Answer(1) = CStr(AppState.SixthGrid.TargetNumber(1))
        AppState.SixthGrid.TargetNumber(2) = 40
        AppState.SixthGrid.MathSentence(2) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.Answer(2) = CStr(AppState.SixthGrid.TargetNumber(2))
        AppState.SixthGrid.TargetNumber(3) = 60
        AppState.SixthGrid.MathSentence(3) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.Answer(3) = CStr(AppState.SixthGrid.TargetNumber(3))
        AppState.SixthGrid.TargetNumber(4) = 80
        AppState.SixthGrid.MathSentence(4) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.Answer(4) = CStr(AppState.SixthGrid.TargetNumber(4))
        AppState.SixthGrid.TargetNumber(5) = 100
        AppState.SixthGrid.MathSentence(5) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.SixthGrid.Answer(5) = CStr(AppState.SixthGrid.TargetNumber(5))
        AppState.SixthGrid.CustomQuestion(1) = False
        AppState.SixthGrid.CustomQuestion(2) = False
        AppState.SixthGrid.CustomQuestion(3) = False
        AppState.SixthGrid.CustomQuestion(4) = False
        AppState.SixthGrid.CustomQuestion(5) = False

        ' SeventhGrid keeps the number at 15 throughout. Levels 3 and 4 share the length 360, and
        ' level 5 goes to 540.
        AppState.SeventhGrid.MaxNumber(1) = 15
        AppState.SeventhGrid.MinNumber(1) = 15
        AppState.SeventhGrid.QuizLength(1) = 90
        AppState.SeventhGrid.MathSentence(1) = CStr(AppState.SeventhGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGrid.MinNumber(1))
        AppState.SeventhGrid.QuizString(1) = CStr(AppState.SeventhGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.SeventhGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.SeventhGrid.MaxNumber(2) = 15
        AppState.SeventhGrid.MinNumber(2) = 15
        AppState.SeventhGrid.QuizLength(2) = 180
        AppState.SeventhGrid.MathSentence(2) = CStr(AppState.SeventhGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGrid.MinNumber(2))
        AppState.SeventhGrid.QuizString(2) = CStr(AppState.SeventhGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.SeventhGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.SeventhGrid.MaxNumber(3) = 15
        AppState.SeventhGrid.MinNumber(3) = 15
        AppState.SeventhGrid.QuizLength(3) = 360
        AppState.SeventhGrid.MathSentence(3) = CStr(AppState.SeventhGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGrid.MinNumber(3))
        AppState.SeventhGrid.QuizString(3) = CStr(AppState.SeventhGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.SeventhGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.SeventhGrid.MaxNumber(4) = 15
        AppState.SeventhGrid.MinNumber(4) = 15
        AppState.SeventhGrid.QuizLength(4) = 360
        AppState.SeventhGrid.MathSentence(4) = CStr(AppState.SeventhGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGrid.MinNumber(4))
        AppState.SeventhGrid.QuizString(4) = CStr(AppState.SeventhGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.SeventhGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.SeventhGrid.MaxNumber(5) = 15
        AppState.SeventhGrid.MinNumber(5) = 15
        AppState.SeventhGrid.QuizLength(5) = 540
        AppState.SeventhGrid.MathSentence(5) = CStr(AppState.SeventhGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGrid.MinNumber(5))
        AppState.SeventhGrid.QuizString(5) = CStr(AppState.SeventhGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.SeventhGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.SeventhGrid.CustomQuestion(1) = False
        AppState.SeventhGrid.CustomQuestion(2) = False
        AppState.SeventhGrid.CustomQuestion(3) = False
        AppState.SeventhGrid.CustomQuestion(4) = False
        AppState.SeventhGrid.CustomQuestion(5) = False

        ' Same layout as FifthGrid. Only QuizLength varies, and it sets the number in QuizString:
        ' 60, 90, 180, 240, 480.
        AppState.EighthGrid.QuizLength(1) = 60
        AppState.EighthGrid.MathSentence(1) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.QuizString(1) = CStr(AppState.EighthGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.EighthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.QuizLength(2) = 90
        AppState.EighthGrid.MathSentence(2) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.QuizString(2) = CStr(AppState.EighthGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.EighthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.QuizLength(3) = 180
        AppState.EighthGrid.MathSentence(3) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.QuizString(3) = CStr(AppState.EighthGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.EighthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.QuizLength(4) = 240
        AppState.EighthGrid.MathSentence(4) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.QuizString(4) = CStr(AppState.EighthGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.EighthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.QuizLength(5) = 480
        AppState.EighthGrid.MathSentence(5) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.QuizString(5) = CStr(AppState.EighthGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.EighthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.EighthGrid.CustomQuestion(1) = False
        AppState.EighthGrid.CustomQuestion(2) = False
        AppState.EighthGrid.CustomQuestion(3) = False
        AppState.EighthGrid.CustomQuestion(4) = False
        AppState.EighthGrid.CustomQuestion(5) = False

        ' NinthGrid's lengths run far above the other grids, from 480 to 3000. At level 5,
        ' QuizString starts with "3000".
        AppState.NinthGrid.QuizLength(1) = 480
        AppState.NinthGrid.MathSentence(1) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.QuizString(1) = CStr(AppState.NinthGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.NinthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.QuizLength(2) = 720
        AppState.NinthGrid.MathSentence(2) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.QuizString(2) = CStr(AppState.NinthGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.NinthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.QuizLength(3) = 900
        AppState.NinthGrid.MathSentence(3) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.QuizString(3) = CStr(AppState.NinthGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.NinthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.QuizLength(4) = 1500
        AppState.NinthGrid.MathSentence(4) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.QuizString(4) = CStr(AppState.NinthGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.NinthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.QuizLength(5) = 3000
        AppState.NinthGrid.MathSentence(5) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.QuizString(5) = CStr(AppState.NinthGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.NinthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.NinthGrid.CustomQuestion(1) = False
        AppState.NinthGrid.CustomQuestion(2) = False
        AppState.NinthGrid.CustomQuestion(3) = False
        AppState.NinthGrid.CustomQuestion(4) = False
        AppState.NinthGrid.CustomQuestion(5) = False

        ' TenthGrid keeps the number at 7 for all levels. Only the quiz length grows: 70, 120,
        ' 150, 210, 300.
        AppState.TenthGrid.MaxNumber(1) = 7
        AppState.TenthGrid.MinNumber(1) = 7
        AppState.TenthGrid.QuizLength(1) = 70
        AppState.TenthGrid.MathSentence(1) = CStr(AppState.TenthGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGrid.MinNumber(1))
        AppState.TenthGrid.QuizString(1) = CStr(AppState.TenthGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.TenthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.TenthGrid.MaxNumber(2) = 7
        AppState.TenthGrid.MinNumber(2) = 7
        AppState.TenthGrid.QuizLength(2) = 120
        AppState.TenthGrid.MathSentence(2) = CStr(AppState.TenthGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGrid.MinNumber(2))
        AppState.TenthGrid.QuizString(2) = CStr(AppState.TenthGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.TenthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.TenthGrid.MaxNumber(3) = 7
        AppState.TenthGrid.MinNumber(3) = 7
        AppState.TenthGrid.QuizLength(3) = 150
        AppState.TenthGrid.MathSentence(3) = CStr(AppState.TenthGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGrid.MinNumber(3))
        AppState.TenthGrid.QuizString(3) = CStr(AppState.TenthGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.TenthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.TenthGrid.MaxNumber(4) = 7
        AppState.TenthGrid.MinNumber(4) = 7
        AppState.TenthGrid.QuizLength(4) = 210
        AppState.TenthGrid.MathSentence(4) = CStr(AppState.TenthGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGrid.MinNumber(4))
        AppState.TenthGrid.QuizString(4) = CStr(AppState.TenthGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.TenthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.TenthGrid.MaxNumber(5) = 7
        AppState.TenthGrid.MinNumber(5) = 7
        AppState.TenthGrid.QuizLength(5) = 300
        AppState.TenthGrid.MathSentence(5) = CStr(AppState.TenthGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGrid.MinNumber(5))
        AppState.TenthGrid.QuizString(5) = CStr(AppState.TenthGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.TenthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.TenthGrid.CustomQuestion(1) = True
        AppState.TenthGrid.CustomQuestion(2) = False
        AppState.TenthGrid.CustomQuestion(3) = False
        AppState.TenthGrid.CustomQuestion(4) = False
        AppState.TenthGrid.CustomQuestion(5) = False

        ' EleventhGrid assigns no QuizLength. Its QuizString is the same fixed text as Answer
        ' rather than a count, while MathSentence still joins MaxNumber and MinNumber, for example
        ' "5", the separator, "5".
        AppState.EleventhGrid.MaxNumber(1) = 5
        AppState.EleventhGrid.MinNumber(1) = 5
        AppState.EleventhGrid.MathSentence(1) = CStr(AppState.EleventhGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGrid.MinNumber(1))
        AppState.EleventhGrid.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.MaxNumber(2) = 6
        AppState.EleventhGrid.MinNumber(2) = 6
        AppState.EleventhGrid.MathSentence(2) = CStr(AppState.EleventhGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGrid.MinNumber(2))
        AppState.EleventhGrid.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.MaxNumber(3) = 7
        AppState.EleventhGrid.MinNumber(3) = 7
        AppState.EleventhGrid.MathSentence(3) = CStr(AppState.EleventhGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGrid.MinNumber(3))
        AppState.EleventhGrid.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.MaxNumber(4) = 8
        AppState.EleventhGrid.MinNumber(4) = 8
        AppState.EleventhGrid.MathSentence(4) = CStr(AppState.EleventhGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGrid.MinNumber(4))
        AppState.EleventhGrid.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.MaxNumber(5) = 10
        AppState.EleventhGrid.MinNumber(5) = 10
        AppState.EleventhGrid.MathSentence(5) = CStr(AppState.EleventhGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGrid.MinNumber(5))
        AppState.EleventhGrid.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.EleventhGrid.CustomQuestion(1) = True
        AppState.EleventhGrid.CustomQuestion(2) = False
        AppState.EleventhGrid.CustomQuestion(3) = False
        AppState.EleventhGrid.CustomQuestion(4) = False
        AppState.EleventhGrid.CustomQuestion(5) = False

        ' FourteenthGrid uses 5 at levels 1 and 2 and 10 from level 3 on. The quiz lengths run 60,
        ' 120, 180, 360, 480.
        AppState.FourteenthGrid.MaxNumber(1) = 5
        AppState.FourteenthGrid.MinNumber(1) = 5
        AppState.FourteenthGrid.QuizLength(1) = 60
        AppState.FourteenthGrid.MathSentence(1) = CStr(AppState.FourteenthGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGrid.MinNumber(1))
        AppState.FourteenthGrid.QuizString(1) = CStr(AppState.FourteenthGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.FourteenthGrid.MaxNumber(2) = 5
        AppState.FourteenthGrid.MinNumber(2) = 5
        AppState.FourteenthGrid.QuizLength(2) = 120
        AppState.FourteenthGrid.MathSentence(2) = CStr(AppState.FourteenthGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGrid.MinNumber(2))
        AppState.FourteenthGrid.QuizString(2) = CStr(AppState.FourteenthGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.FourteenthGrid.MaxNumber(3) = 10
        AppState.FourteenthGrid.MinNumber(3) = 10
        AppState.FourteenthGrid.QuizLength(3) = 180
        AppState.FourteenthGrid.MathSentence(3) = CStr(AppState.FourteenthGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGrid.MinNumber(3))
        AppState.FourteenthGrid.QuizString(3) = CStr(AppState.FourteenthGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FourteenthGrid.MaxNumber(4) = 10
        AppState.FourteenthGrid.MinNumber(4) = 10
        AppState.FourteenthGrid.QuizLength(4) = 360
        AppState.FourteenthGrid.MathSentence(4) = CStr(AppState.FourteenthGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGrid.MinNumber(4))
        AppState.FourteenthGrid.QuizString(4) = CStr(AppState.FourteenthGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.FourteenthGrid.MaxNumber(5) = 10
        AppState.FourteenthGrid.MinNumber(5) = 10
        AppState.FourteenthGrid.QuizLength(5) = 480
        AppState.FourteenthGrid.MathSentence(5) = CStr(AppState.FourteenthGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGrid.MinNumber(5))
        AppState.FourteenthGrid.QuizString(5) = CStr(AppState.FourteenthGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.FourteenthGrid.CustomQuestion(1) = False
        AppState.FourteenthGrid.CustomQuestion(2) = False
        AppState.FourteenthGrid.CustomQuestion(3) = False
        AppState.FourteenthGrid.CustomQuestion(4) = False
        AppState.FourteenthGrid.CustomQuestion(5) = False

        ' FifteenthGrid's number grows at every level (7, 10, 15, 20, 25), and TargetNumber is -1
        ' at all five levels.
        AppState.FifteenthGrid.MaxNumber(1) = 7
        AppState.FifteenthGrid.MinNumber(1) = 7
        AppState.FifteenthGrid.QuizLength(1) = 60
        AppState.FifteenthGrid.TargetNumber(1) = -1
        AppState.FifteenthGrid.MathSentence(1) = CStr(AppState.FifteenthGrid.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGrid.MinNumber(1))
        AppState.FifteenthGrid.QuizString(1) = CStr(AppState.FifteenthGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.FifteenthGrid.MaxNumber(2) = 10
        AppState.FifteenthGrid.MinNumber(2) = 10
        AppState.FifteenthGrid.QuizLength(2) = 120
        AppState.FifteenthGrid.TargetNumber(2) = -1
        AppState.FifteenthGrid.MathSentence(2) = CStr(AppState.FifteenthGrid.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGrid.MinNumber(2))
        AppState.FifteenthGrid.QuizString(2) = CStr(AppState.FifteenthGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.FifteenthGrid.MaxNumber(3) = 15
        AppState.FifteenthGrid.MinNumber(3) = 15
        AppState.FifteenthGrid.QuizLength(3) = 240
        AppState.FifteenthGrid.TargetNumber(3) = -1
        AppState.FifteenthGrid.MathSentence(3) = CStr(AppState.FifteenthGrid.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGrid.MinNumber(3))
        AppState.FifteenthGrid.QuizString(3) = CStr(AppState.FifteenthGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FifteenthGrid.MaxNumber(4) = 20
        AppState.FifteenthGrid.MinNumber(4) = 20
        AppState.FifteenthGrid.QuizLength(4) = 300
        AppState.FifteenthGrid.TargetNumber(4) = -1
        AppState.FifteenthGrid.MathSentence(4) = CStr(AppState.FifteenthGrid.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGrid.MinNumber(4))
        AppState.FifteenthGrid.QuizString(4) = CStr(AppState.FifteenthGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.FifteenthGrid.MaxNumber(5) = 25
        AppState.FifteenthGrid.MinNumber(5) = 25
        AppState.FifteenthGrid.QuizLength(5) = 480
        AppState.FifteenthGrid.TargetNumber(5) = -1
        AppState.FifteenthGrid.MathSentence(5) = CStr(AppState.FifteenthGrid.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGrid.MinNumber(5))
        AppState.FifteenthGrid.QuizString(5) = CStr(AppState.FifteenthGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.FifteenthGrid.CustomQuestion(1) = False
        AppState.FifteenthGrid.CustomQuestion(2) = False
        AppState.FifteenthGrid.CustomQuestion(3) = False
        AppState.FifteenthGrid.CustomQuestion(4) = False
        AppState.FifteenthGrid.CustomQuestion(5) = False

        ' SixteenthGrid sets QuizLength to -1 and gives each level its own literal QuizString
        ' instead of building it from QuizLength. A change to one of the two therefore does not
        ' carry over to the other. MathSentence is the bare MinNumber with no separator, for
        ' example "5" at level 1. MaxNumber is never assigned for this grid.
        AppState.SixteenthGrid.MinNumber(1) = 5
        AppState.SixteenthGrid.QuizLength(1) = -1
        AppState.SixteenthGrid.TargetNumber(1) = -1
        AppState.SixteenthGrid.MathSentence(1) = CStr(AppState.SixteenthGrid.MinNumber(1))
        AppState.SixteenthGrid.QuizString(1) = TextCodec.GetString("MQAyADAAcwA=")
        AppState.SixteenthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.SixteenthGrid.MinNumber(2) = 7
        AppState.SixteenthGrid.QuizLength(2) = -1
        AppState.SixteenthGrid.TargetNumber(2) = -1
        AppState.SixteenthGrid.MathSentence(2) = CStr(AppState.SixteenthGrid.MinNumber(2))
        AppState.SixteenthGrid.QuizString(2) = TextCodec.GetString("MQA4ADAAcwA=")
        AppState.SixteenthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.SixteenthGrid.MinNumber(3) = 9
        AppState.SixteenthGrid.QuizLength(3) = -1
        AppState.SixteenthGrid.TargetNumber(3) = -1
        AppState.SixteenthGrid.MathSentence(3) = CStr(AppState.SixteenthGrid.MinNumber(3))
        AppState.SixteenthGrid.QuizString(3) = TextCodec.GetString("MgA0ADAAcwA=")
        AppState.SixteenthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.SixteenthGrid.MinNumber(4) = 12
        AppState.SixteenthGrid.QuizLength(4) = -1
        AppState.SixteenthGrid.TargetNumber(4) = -1
        AppState.SixteenthGrid.MathSentence(4) = CStr(AppState.SixteenthGrid.MinNumber(4))
        AppState.SixteenthGrid.QuizString(4) = TextCodec.GetString("MwAwADAAcwA=")
        AppState.SixteenthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.SixteenthGrid.MinNumber(5) = 15
        AppState.SixteenthGrid.QuizLength(5) = -1
        AppState.SixteenthGrid.TargetNumber(5) = -1
        AppState.SixteenthGrid.MathSentence(5) = CStr(AppState.SixteenthGrid.MinNumber(5))
        AppState.SixteenthGrid.QuizString(5) = TextCodec.GetString("NgAwADAAcwA=")
        AppState.SixteenthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.SixteenthGrid.CustomQuestion(1) = False
        AppState.SixteenthGrid.CustomQuestion(2) = False
        AppState.SixteenthGrid.CustomQuestion(3) = False
        AppState.SixteenthGrid.CustomQuestion(4) = False
        AppState.SixteenthGrid.CustomQuestion(5) = False

        ' MaxNumber is assigned here but MathSentence reads only MinNumber. Because both hold the
        ' same number at every level, the text matches either one. Changing MaxNumber alone would
        ' not show up in the sentence. QuizLength is -1, and QuizString is the same fixed text as
        ' Answer rather than a count.
        AppState.SeventeenthGrid.MaxNumber(1) = 6
        AppState.SeventeenthGrid.MinNumber(1) = 6
        AppState.SeventeenthGrid.QuizLength(1) = -1
        AppState.SeventeenthGrid.TargetNumber(1) = -1
        AppState.SeventeenthGrid.MathSentence(1) = CStr(AppState.SeventeenthGrid.MinNumber(1))
        AppState.SeventeenthGrid.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.MaxNumber(2) = 7
        AppState.SeventeenthGrid.MinNumber(2) = 7
        AppState.SeventeenthGrid.QuizLength(2) = -1
        AppState.SeventeenthGrid.TargetNumber(2) = -1
        AppState.SeventeenthGrid.MathSentence(2) = CStr(AppState.SeventeenthGrid.MinNumber(2))
        AppState.SeventeenthGrid.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.MaxNumber(3) = 8
        AppState.SeventeenthGrid.MinNumber(3) = 8
        AppState.SeventeenthGrid.QuizLength(3) = -1
        AppState.SeventeenthGrid.TargetNumber(3) = -1
        AppState.SeventeenthGrid.MathSentence(3) = CStr(AppState.SeventeenthGrid.MinNumber(3))
        AppState.SeventeenthGrid.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.MaxNumber(4) = 10
        AppState.SeventeenthGrid.MinNumber(4) = 10
        AppState.SeventeenthGrid.QuizLength(4) = -1
        AppState.SeventeenthGrid.TargetNumber(4) = -1
        AppState.SeventeenthGrid.MathSentence(4) = CStr(AppState.SeventeenthGrid.MinNumber(4))
        AppState.SeventeenthGrid.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.MaxNumber(5) = 12
        AppState.SeventeenthGrid.MinNumber(5) = 12
        AppState.SeventeenthGrid.QuizLength(5) = -1
        AppState.SeventeenthGrid.TargetNumber(5) = -1
        AppState.SeventeenthGrid.MathSentence(5) = CStr(AppState.SeventeenthGrid.MinNumber(5))
        AppState.SeventeenthGrid.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGrid.CustomQuestion(1) = False
        AppState.SeventeenthGrid.CustomQuestion(2) = False
        AppState.SeventeenthGrid.CustomQuestion(3) = False
        AppState.SeventeenthGrid.CustomQuestion(4) = False
        AppState.SeventeenthGrid.CustomQuestion(5) = False

        ' Same layout as SeventeenthGrid. The sentence comes from MinNumber only, QuizLength is -1
        ' and QuizString is fixed text. The numbers rise 8, 10, 12, 14, 16.
        AppState.EighteenthGrid.MaxNumber(1) = 8
        AppState.EighteenthGrid.MinNumber(1) = 8
        AppState.EighteenthGrid.QuizLength(1) = -1
        AppState.EighteenthGrid.TargetNumber(1) = -1
        AppState.EighteenthGrid.MathSentence(1) = CStr(AppState.EighteenthGrid.MinNumber(1))
        AppState.EighteenthGrid.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.MaxNumber(2) = 10
        AppState.EighteenthGrid.MinNumber(2) = 10
        AppState.EighteenthGrid.QuizLength(2) = -1
        AppState.EighteenthGrid.TargetNumber(2) = -1
        AppState.EighteenthGrid.MathSentence(2) = CStr(AppState.EighteenthGrid.MinNumber(2))
        AppState.EighteenthGrid.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.MaxNumber(3) = 12
        AppState.EighteenthGrid.MinNumber(3) = 12
        AppState.EighteenthGrid.QuizLength(3) = -1
        AppState.EighteenthGrid.TargetNumber(3) = -1
        AppState.EighteenthGrid.MathSentence(3) = CStr(AppState.EighteenthGrid.MinNumber(3))
        AppState.EighteenthGrid.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.MaxNumber(4) = 14
        AppState.EighteenthGrid.MinNumber(4) = 14
        AppState.EighteenthGrid.QuizLength(4) = -1
        AppState.EighteenthGrid.TargetNumber(4) = -1
        AppState.EighteenthGrid.MathSentence(4) = CStr(AppState.EighteenthGrid.MinNumber(4))
        AppState.EighteenthGrid.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.MaxNumber(5) = 16
        AppState.EighteenthGrid.MinNumber(5) = 16
        AppState.EighteenthGrid.QuizLength(5) = -1
        AppState.EighteenthGrid.TargetNumber(5) = -1
        AppState.EighteenthGrid.MathSentence(5) = CStr(AppState.EighteenthGrid.MinNumber(5))
        AppState.EighteenthGrid.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.EighteenthGrid.CustomQuestion(1) = False
        AppState.EighteenthGrid.CustomQuestion(2) = False
        AppState.EighteenthGrid.CustomQuestion(3) = False
        AppState.EighteenthGrid.CustomQuestion(4) = False
        AppState.EighteenthGrid.CustomQuestion(5) = False

        ' The sentence comes from MinNumber alone, as in SeventeenthGrid. QuizString is still
        ' built from QuizLength, so 120 gives text starting with "120".
        AppState.NineteenthGrid.MaxNumber(1) = 5
        AppState.NineteenthGrid.MinNumber(1) = 5
        AppState.NineteenthGrid.QuizLength(1) = 120
        AppState.NineteenthGrid.TargetNumber(1) = -1
        AppState.NineteenthGrid.MathSentence(1) = CStr(AppState.NineteenthGrid.MinNumber(1))
        AppState.NineteenthGrid.QuizString(1) = CStr(AppState.NineteenthGrid.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.NineteenthGrid.MaxNumber(2) = 5
        AppState.NineteenthGrid.MinNumber(2) = 5
        AppState.NineteenthGrid.QuizLength(2) = 180
        AppState.NineteenthGrid.TargetNumber(2) = -1
        AppState.NineteenthGrid.MathSentence(2) = CStr(AppState.NineteenthGrid.MinNumber(2))
        AppState.NineteenthGrid.QuizString(2) = CStr(AppState.NineteenthGrid.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.NineteenthGrid.MaxNumber(3) = 10
        AppState.NineteenthGrid.MinNumber(3) = 10
        AppState.NineteenthGrid.QuizLength(3) = 240
        AppState.NineteenthGrid.TargetNumber(3) = -1
        AppState.NineteenthGrid.MathSentence(3) = CStr(AppState.NineteenthGrid.MinNumber(3))
        AppState.NineteenthGrid.QuizString(3) = CStr(AppState.NineteenthGrid.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.NineteenthGrid.MaxNumber(4) = 10
        AppState.NineteenthGrid.MinNumber(4) = 10
        AppState.NineteenthGrid.QuizLength(4) = 300
        AppState.NineteenthGrid.TargetNumber(4) = -1
        AppState.NineteenthGrid.MathSentence(4) = CStr(AppState.NineteenthGrid.MinNumber(4))
        AppState.NineteenthGrid.QuizString(4) = CStr(AppState.NineteenthGrid.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.NineteenthGrid.MaxNumber(5) = 10
        AppState.NineteenthGrid.MinNumber(5) = 10
        AppState.NineteenthGrid.QuizLength(5) = 360
        AppState.NineteenthGrid.TargetNumber(5) = -1
        AppState.NineteenthGrid.MathSentence(5) = CStr(AppState.NineteenthGrid.MinNumber(5))
        AppState.NineteenthGrid.QuizString(5) = CStr(AppState.NineteenthGrid.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.NineteenthGrid.CustomQuestion(1) = False
        AppState.NineteenthGrid.CustomQuestion(2) = False
        AppState.NineteenthGrid.CustomQuestion(3) = False
        AppState.NineteenthGrid.CustomQuestion(4) = False
        AppState.NineteenthGrid.CustomQuestion(5) = False

        ' Same layout as SeventeenthGrid. The sentence comes from MinNumber only, QuizLength is -1
        ' and QuizString is fixed text. The numbers go 5, 7, 10, 10, 15.
        AppState.TwentiethGrid.MaxNumber(1) = 5
        AppState.TwentiethGrid.MinNumber(1) = 5
        AppState.TwentiethGrid.QuizLength(1) = -1
        AppState.TwentiethGrid.TargetNumber(1) = -1
        AppState.TwentiethGrid.MathSentence(1) = CStr(AppState.TwentiethGrid.MinNumber(1))
        AppState.TwentiethGrid.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.Answer(1) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.MaxNumber(2) = 7
        AppState.TwentiethGrid.MinNumber(2) = 7
        AppState.TwentiethGrid.QuizLength(2) = -1
        AppState.TwentiethGrid.TargetNumber(2) = -1
        AppState.TwentiethGrid.MathSentence(2) = CStr(AppState.TwentiethGrid.MinNumber(2))
        AppState.TwentiethGrid.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.Answer(2) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.MaxNumber(3) = 10
        AppState.TwentiethGrid.MinNumber(3) = 10
        AppState.TwentiethGrid.QuizLength(3) = -1
        AppState.TwentiethGrid.TargetNumber(3) = -1
        AppState.TwentiethGrid.MathSentence(3) = CStr(AppState.TwentiethGrid.MinNumber(3))
        AppState.TwentiethGrid.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.Answer(3) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.MaxNumber(4) = 10
        AppState.TwentiethGrid.MinNumber(4) = 10
        AppState.TwentiethGrid.QuizLength(4) = -1
        AppState.TwentiethGrid.TargetNumber(4) = -1
        AppState.TwentiethGrid.MathSentence(4) = CStr(AppState.TwentiethGrid.MinNumber(4))
        AppState.TwentiethGrid.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.Answer(4) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.MaxNumber(5) = 15
        AppState.TwentiethGrid.MinNumber(5) = 15
        AppState.TwentiethGrid.QuizLength(5) = -1
        AppState.TwentiethGrid.TargetNumber(5) = -1
        AppState.TwentiethGrid.MathSentence(5) = CStr(AppState.TwentiethGrid.MinNumber(5))
        AppState.TwentiethGrid.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.Answer(5) = TextCodec.GetString("LQA=")
        AppState.TwentiethGrid.CustomQuestion(1) = False
        AppState.TwentiethGrid.CustomQuestion(2) = False
        AppState.TwentiethGrid.CustomQuestion(3) = False
        AppState.TwentiethGrid.CustomQuestion(4) = False
        AppState.TwentiethGrid.CustomQuestion(5) = False

    End Sub

End Module
End Namespace
