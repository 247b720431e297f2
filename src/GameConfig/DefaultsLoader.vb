Imports Imaging
Imports StringDecoder

Namespace GameConfig
''' <summary>
''' Holds no fields of its own: LoadDefaults writes straight into the shared AppState grids, so
''' every effect of this module is visible to any other code that reads AppState. No grid section
''' reads a field of another grid, so the order in which the grids are filled does not change the
''' end state. The order only decides where a failure would stop.
''' </summary>
Module DefaultsLoader
    ''' <summary>
    ''' Writes the default settings for every grid at levels 1 through 5. Index 0 is never written,
    ''' so each per-level array on these grids needs an upper bound of at least 5, or the first
    ''' write past its end throws IndexOutOfRangeException. Every value here is a constant, so
    ''' calling this again puts each assigned field back to the same state and overwrites anything
    ''' changed since. Fields this method does not assign keep whatever value they already had.
    ''' </summary>
    Public Sub LoadDefaults()
        ' Runs before every indexed write below, so whatever it does to the grids is done before
        ' any default lands. If one of the writes after it throws, the method stops there. The
        ' grids above that line already hold their defaults, the ones below keep their earlier
        ' values, and nothing is rolled back.
        AppState.SizeGameSettings()

        ' The six times fall from beginner to grand master. Each of the first four is half the one
        ' before it (1000, 500, 250, 125), and the last two drop to 50 and 10 instead of
        ' continuing to halve. Only these six fields of PointValues are written.
        AppState.PointValues.BeginnerTime = 1000
        ' Worked ratio: BeginnerTime is 100 times GrandMasterTime (1000 / 10). Each neighbouring
        ' pair shrinks by a factor of 2, 2, 2, 2.5 and then 5.
        AppState.PointValues.IntermediateTime = 500
        AppState.PointValues.AdvancedTime = 250
        AppState.PointValues.ExpertTime = 125
        AppState.PointValues.MasterTime = 50
        AppState.PointValues.GrandMasterTime = 10

        ' In every grid here, MaxNumber and MinNumber get the same value at each level, so a
        ' sentence built from both repeats a single number.
        AppState.FirstGame.MaxNumber(1) = 15
        ' MinNumber equals MaxNumber here, 15 and 15. Swapping these two assignments would not
        ' change MathSentence, because both are written before the sentence line reads them.
        AppState.FirstGame.MinNumber(1) = 15
        ' QuizLength is written before QuizString reads it a few lines down. Across FirstGame's
        ' levels the length runs 50, 70, 110, 150, 240, which is a rise of 20, 40, 40 and then 90.
        AppState.FirstGame.QuizLength(1) = 50
        ' TargetNumber is set to -1 at every level of this grid. Nothing in this method reads it
        ' for this grid, unlike SixthGame, where Answer is built from the target.
        AppState.FirstGame.TargetNumber(1) = -1
        ' MathSentence is built once, at this line, by joining MaxNumber, a fixed TextCodec
        ' separator and MinNumber. It is a snapshot: changing MaxNumber or MinNumber later leaves
        ' the text stale until it is rebuilt. Keep the number assignments above the sentence that
        ' reads them. With 15 and 15, the sentence is "15", then the separator, then "15".
        AppState.FirstGame.MathSentence(1) = CStr(AppState.FirstGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGame.MinNumber(1))
        ' QuizString is likewise a snapshot, made of QuizLength followed by a fixed TextCodec
        ' suffix. With QuizLength 50, the text starts with "50". Changing QuizLength after this
        ' line does not update it.
        AppState.FirstGame.QuizString(1) = CStr(AppState.FirstGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        ' Answer is the same fixed TextCodec text at every level of every grid except SixthGame.
        AppState.FirstGame.Answer(1) = TextCodec.GetString("LQA=")
        ' Level 2 repeats the level 1 pattern with its own index. Each level block writes only its
        ' own slot, so one block can be edited without touching the others. Every field inside a
        ' block must keep that block's index: a level 3 line that used index 2 would overwrite
        ' level 2 and leave level 3 stale.
        AppState.FirstGame.MaxNumber(2) = 20
        AppState.FirstGame.MinNumber(2) = 20
        AppState.FirstGame.QuizLength(2) = 70
        AppState.FirstGame.TargetNumber(2) = -1
        ' Built from the level 2 values just above, so the sentence is "20", the separator, then
        ' "20".
        AppState.FirstGame.MathSentence(2) = CStr(AppState.FirstGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGame.MinNumber(2))
        AppState.FirstGame.QuizString(2) = CStr(AppState.FirstGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        ' TextCodec.GetString runs again for every such line. This method keeps no decoded text in
        ' a variable, so each assignment gets the result of its own call with the same argument.
        AppState.FirstGame.Answer(2) = TextCodec.GetString("LQA=")
        ' From level 2 on, FirstGame's number climbs by 10 per level: 20, 30, 40, 50. The step up
        ' from level 1 is only 5 (15 to 20).
        AppState.FirstGame.MaxNumber(3) = 30
        AppState.FirstGame.MinNumber(3) = 30
        AppState.FirstGame.QuizLength(3) = 110
        AppState.FirstGame.TargetNumber(3) = -1
        AppState.FirstGame.MathSentence(3) = CStr(AppState.FirstGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGame.MinNumber(3))
        AppState.FirstGame.QuizString(3) = CStr(AppState.FirstGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.FirstGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FirstGame.MaxNumber(4) = 40
        AppState.FirstGame.MinNumber(4) = 40
        AppState.FirstGame.QuizLength(4) = 150
        AppState.FirstGame.TargetNumber(4) = -1
        AppState.FirstGame.MathSentence(4) = CStr(AppState.FirstGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGame.MinNumber(4))
        AppState.FirstGame.QuizString(4) = CStr(AppState.FirstGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.FirstGame.Answer(4) = TextCodec.GetString("LQA=")
        ' Level 5 is FirstGame's largest setting, with number 50 and length 240, so its QuizString
        ' starts with "240" and its MathSentence is "50", the separator, "50".
        AppState.FirstGame.MaxNumber(5) = 50
        AppState.FirstGame.MinNumber(5) = 50
        AppState.FirstGame.QuizLength(5) = 240
        AppState.FirstGame.TargetNumber(5) = -1
        AppState.FirstGame.MathSentence(5) = CStr(AppState.FirstGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.FirstGame.MinNumber(5))
        AppState.FirstGame.QuizString(5) = CStr(AppState.FirstGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.FirstGame.Answer(5) = TextCodec.GetString("LQA=")
        ' CustomQuestion is True only at level 1, and only in FirstGame, TwelfthGame,
        ' ThirteenthGame, FourthGame, TenthGame and EleventhGame. Every other grid and level is
        ' set to False.
        AppState.FirstGame.CustomQuestion(1) = True
        ' The CustomQuestion writes come after all five level blocks and read nothing, so moving
        ' them within the grid's section has no effect on the other fields.
        AppState.FirstGame.CustomQuestion(2) = False
        AppState.FirstGame.CustomQuestion(3) = False
        AppState.FirstGame.CustomQuestion(4) = False
        AppState.FirstGame.CustomQuestion(5) = False

        ' TwelfthGame never assigns TargetNumber at any level, so those slots keep their earlier
        ' values. The range stays at 30 from level 3 upward, and only the quiz length keeps
        ' growing: 180, 350, 420.
        AppState.TwelfthGame.MaxNumber(1) = 15
        AppState.TwelfthGame.MinNumber(1) = 15
        ' Levels 1 and 2 use FirstGame's numbers (15, 20), and level 1 also shares its length of
        ' 50. From level 2 the lengths part ways, with 75 here against 70 there.
        AppState.TwelfthGame.QuizLength(1) = 50
        AppState.TwelfthGame.MathSentence(1) = CStr(AppState.TwelfthGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGame.MinNumber(1))
        AppState.TwelfthGame.QuizString(1) = CStr(AppState.TwelfthGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.TwelfthGame.MaxNumber(2) = 20
        AppState.TwelfthGame.MinNumber(2) = 20
        ' TwelfthGame's lengths run 50, 75, 180, 350, 420. The step from level 2 to level 3 is the
        ' largest relative one, since 180 is 2.4 times 75.
        AppState.TwelfthGame.QuizLength(2) = 75
        AppState.TwelfthGame.MathSentence(2) = CStr(AppState.TwelfthGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGame.MinNumber(2))
        AppState.TwelfthGame.QuizString(2) = CStr(AppState.TwelfthGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.TwelfthGame.MaxNumber(3) = 30
        AppState.TwelfthGame.MinNumber(3) = 30
        AppState.TwelfthGame.QuizLength(3) = 180
        AppState.TwelfthGame.MathSentence(3) = CStr(AppState.TwelfthGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGame.MinNumber(3))
        AppState.TwelfthGame.QuizString(3) = CStr(AppState.TwelfthGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGame.Answer(3) = TextCodec.GetString("LQA=")
        ' MaxNumber and MinNumber stay 30 at levels 3, 4 and 5, so those three MathSentence texts
        ' are identical. Only QuizString tells these levels apart.
        AppState.TwelfthGame.MaxNumber(4) = 30
        AppState.TwelfthGame.MinNumber(4) = 30
        AppState.TwelfthGame.QuizLength(4) = 350
        AppState.TwelfthGame.MathSentence(4) = CStr(AppState.TwelfthGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGame.MinNumber(4))
        AppState.TwelfthGame.QuizString(4) = CStr(AppState.TwelfthGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.TwelfthGame.MaxNumber(5) = 30
        AppState.TwelfthGame.MinNumber(5) = 30
        AppState.TwelfthGame.QuizLength(5) = 420
        AppState.TwelfthGame.MathSentence(5) = CStr(AppState.TwelfthGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.TwelfthGame.MinNumber(5))
        AppState.TwelfthGame.QuizString(5) = CStr(AppState.TwelfthGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.TwelfthGame.Answer(5) = TextCodec.GetString("LQA=")
        ' True at level 1 only, the same pattern as FirstGame.
        AppState.TwelfthGame.CustomQuestion(1) = True
        AppState.TwelfthGame.CustomQuestion(2) = False
        AppState.TwelfthGame.CustomQuestion(3) = False
        AppState.TwelfthGame.CustomQuestion(4) = False
        AppState.TwelfthGame.CustomQuestion(5) = False

        ' Level 1 of ThirteenthGame does not assign TargetNumber, so that slot keeps whatever
        ' value it held before this method runs. Levels 2 to 5 get -1.
        AppState.ThirteenthGame.MaxNumber(1) = 10
        AppState.ThirteenthGame.MinNumber(1) = 10
        ' ThirteenthGame's lengths run 60, 180, 300, 360, 480. Level 2 is three times level 1, and
        ' the steps are 120, 120, 60 and 120.
        AppState.ThirteenthGame.QuizLength(1) = 60
        AppState.ThirteenthGame.MathSentence(1) = CStr(AppState.ThirteenthGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGame.MinNumber(1))
        AppState.ThirteenthGame.QuizString(1) = CStr(AppState.ThirteenthGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.ThirteenthGame.MaxNumber(2) = 20
        AppState.ThirteenthGame.MinNumber(2) = 20
        AppState.ThirteenthGame.QuizLength(2) = 180
        ' From level 2 onward TargetNumber is written as -1. After this method, only level 1 of
        ' this grid can hold anything other than -1, and only if it held that value before.
        AppState.ThirteenthGame.TargetNumber(2) = -1
        AppState.ThirteenthGame.MathSentence(2) = CStr(AppState.ThirteenthGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGame.MinNumber(2))
        AppState.ThirteenthGame.QuizString(2) = CStr(AppState.ThirteenthGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.ThirteenthGame.MaxNumber(3) = 30
        AppState.ThirteenthGame.MinNumber(3) = 30
        AppState.ThirteenthGame.QuizLength(3) = 300
        AppState.ThirteenthGame.TargetNumber(3) = -1
        AppState.ThirteenthGame.MathSentence(3) = CStr(AppState.ThirteenthGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGame.MinNumber(3))
        AppState.ThirteenthGame.QuizString(3) = CStr(AppState.ThirteenthGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGame.Answer(3) = TextCodec.GetString("LQA=")
        ' Levels 3 to 5 all use 30, so their MathSentence texts match, as in TwelfthGame. The two
        ' grids share the number at every level from 2 up, and ThirteenthGame starts lower, at 10
        ' against 15.
        AppState.ThirteenthGame.MaxNumber(4) = 30
        AppState.ThirteenthGame.MinNumber(4) = 30
        AppState.ThirteenthGame.QuizLength(4) = 360
        AppState.ThirteenthGame.TargetNumber(4) = -1
        AppState.ThirteenthGame.MathSentence(4) = CStr(AppState.ThirteenthGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGame.MinNumber(4))
        AppState.ThirteenthGame.QuizString(4) = CStr(AppState.ThirteenthGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.ThirteenthGame.MaxNumber(5) = 30
        AppState.ThirteenthGame.MinNumber(5) = 30
        AppState.ThirteenthGame.QuizLength(5) = 480
        AppState.ThirteenthGame.TargetNumber(5) = -1
        AppState.ThirteenthGame.MathSentence(5) = CStr(AppState.ThirteenthGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirteenthGame.MinNumber(5))
        AppState.ThirteenthGame.QuizString(5) = CStr(AppState.ThirteenthGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.ThirteenthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.ThirteenthGame.CustomQuestion(1) = True
        AppState.ThirteenthGame.CustomQuestion(2) = False
        AppState.ThirteenthGame.CustomQuestion(3) = False
        AppState.ThirteenthGame.CustomQuestion(4) = False
        AppState.ThirteenthGame.CustomQuestion(5) = False

        ' SecondGame keeps the number at 15 for all five levels and varies only the quiz length:
        ' 60, 120, 150, 180, and then 150 again at level 5.
        AppState.SecondGame.MaxNumber(1) = 15
        AppState.SecondGame.MinNumber(1) = 15
        ' With the number fixed at 15, every SecondGame level has the same MathSentence. The
        ' levels differ only through QuizLength and the QuizString built from it.
        AppState.SecondGame.QuizLength(1) = 60
        ' SecondGame writes TargetNumber at all five levels, unlike TwelfthGame and ThirteenthGame
        ' just above, so none of its target slots carries over an earlier value.
        AppState.SecondGame.TargetNumber(1) = -1
        AppState.SecondGame.MathSentence(1) = CStr(AppState.SecondGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGame.MinNumber(1))
        AppState.SecondGame.QuizString(1) = CStr(AppState.SecondGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.SecondGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.SecondGame.MaxNumber(2) = 15
        AppState.SecondGame.MinNumber(2) = 15
        AppState.SecondGame.QuizLength(2) = 120
        AppState.SecondGame.TargetNumber(2) = -1
        AppState.SecondGame.MathSentence(2) = CStr(AppState.SecondGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGame.MinNumber(2))
        AppState.SecondGame.QuizString(2) = CStr(AppState.SecondGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.SecondGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.SecondGame.MaxNumber(3) = 15
        AppState.SecondGame.MinNumber(3) = 15
        AppState.SecondGame.QuizLength(3) = 150
        AppState.SecondGame.TargetNumber(3) = -1
        AppState.SecondGame.MathSentence(3) = CStr(AppState.SecondGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGame.MinNumber(3))
        AppState.SecondGame.QuizString(3) = CStr(AppState.SecondGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.SecondGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.SecondGame.MaxNumber(4) = 15
        AppState.SecondGame.MinNumber(4) = 15
        AppState.SecondGame.QuizLength(4) = 180
        AppState.SecondGame.TargetNumber(4) = -1
        AppState.SecondGame.MathSentence(4) = CStr(AppState.SecondGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGame.MinNumber(4))
        AppState.SecondGame.QuizString(4) = CStr(AppState.SecondGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.SecondGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.SecondGame.MaxNumber(5) = 15
        AppState.SecondGame.MinNumber(5) = 15
        ' Level 5's length of 150 is below level 4's 180. Level 5's QuizString is therefore built
        ' from the same number as level 3's and starts with "150".
        AppState.SecondGame.QuizLength(5) = 150
        AppState.SecondGame.TargetNumber(5) = -1
        AppState.SecondGame.MathSentence(5) = CStr(AppState.SecondGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.SecondGame.MinNumber(5))
        AppState.SecondGame.QuizString(5) = CStr(AppState.SecondGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.SecondGame.Answer(5) = TextCodec.GetString("LQA=")
        ' SecondGame is one of the grids with CustomQuestion False at every level, level 1
        ' included.
        AppState.SecondGame.CustomQuestion(1) = False
        AppState.SecondGame.CustomQuestion(2) = False
        AppState.SecondGame.CustomQuestion(3) = False
        AppState.SecondGame.CustomQuestion(4) = False
        AppState.SecondGame.CustomQuestion(5) = False

        ' Level 1 of ThirdGame does not assign TargetNumber, so that slot keeps its earlier value.
        ' Levels 2 to 5 get -1. The range goes 10, 20, 30, 30 and then back to 20 at level 5,
        ' while the quiz length climbs to 600.
        AppState.ThirdGame.MaxNumber(1) = 10
        AppState.ThirdGame.MinNumber(1) = 10
        ' ThirdGame's lengths run 60, 90, 180, 360, 600. They double from level 2 to 3 and again
        ' from 3 to 4, then rise by 240 to reach 600.
        AppState.ThirdGame.QuizLength(1) = 60
        AppState.ThirdGame.MathSentence(1) = CStr(AppState.ThirdGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGame.MinNumber(1))
        AppState.ThirdGame.QuizString(1) = CStr(AppState.ThirdGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.ThirdGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.ThirdGame.MaxNumber(2) = 20
        AppState.ThirdGame.MinNumber(2) = 20
        AppState.ThirdGame.QuizLength(2) = 90
        ' ThirdGame's TargetNumber writes match ThirteenthGame's: nothing at level 1, and -1 at
        ' levels 2 to 5.
        AppState.ThirdGame.TargetNumber(2) = -1
        AppState.ThirdGame.MathSentence(2) = CStr(AppState.ThirdGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGame.MinNumber(2))
        AppState.ThirdGame.QuizString(2) = CStr(AppState.ThirdGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.ThirdGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.ThirdGame.MaxNumber(3) = 30
        AppState.ThirdGame.MinNumber(3) = 30
        AppState.ThirdGame.QuizLength(3) = 180
        AppState.ThirdGame.TargetNumber(3) = -1
        AppState.ThirdGame.MathSentence(3) = CStr(AppState.ThirdGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGame.MinNumber(3))
        AppState.ThirdGame.QuizString(3) = CStr(AppState.ThirdGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.ThirdGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.ThirdGame.MaxNumber(4) = 30
        AppState.ThirdGame.MinNumber(4) = 30
        AppState.ThirdGame.QuizLength(4) = 360
        AppState.ThirdGame.TargetNumber(4) = -1
        AppState.ThirdGame.MathSentence(4) = CStr(AppState.ThirdGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGame.MinNumber(4))
        AppState.ThirdGame.QuizString(4) = CStr(AppState.ThirdGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.ThirdGame.Answer(4) = TextCodec.GetString("LQA=")
        ' Level 5 returns to 20, so its MathSentence is the same text as level 2's. Its
        ' QuizString, built from 600, still differs.
        AppState.ThirdGame.MaxNumber(5) = 20
        AppState.ThirdGame.MinNumber(5) = 20
        AppState.ThirdGame.QuizLength(5) = 600
        AppState.ThirdGame.TargetNumber(5) = -1
        AppState.ThirdGame.MathSentence(5) = CStr(AppState.ThirdGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.ThirdGame.MinNumber(5))
        AppState.ThirdGame.QuizString(5) = CStr(AppState.ThirdGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.ThirdGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.ThirdGame.CustomQuestion(1) = False
        AppState.ThirdGame.CustomQuestion(2) = False
        AppState.ThirdGame.CustomQuestion(3) = False
        AppState.ThirdGame.CustomQuestion(4) = False
        AppState.ThirdGame.CustomQuestion(5) = False

        ' FourthGame assigns only MinNumber. Its MathSentence is the bare number with no
        ' separator, for example "2" at level 1. MaxNumber and QuizLength are not touched.
        ' QuizString is the same fixed text as Answer, not a count.
        AppState.FourthGame.MinNumber(1) = 2
        ' CStr(2) gives "2". The sentence is built only here, so it goes stale if MinNumber(1)
        ' changes later. MaxNumber(1) is not read, so whatever it held earlier never reaches the
        ' sentence.
        AppState.FourthGame.MathSentence(1) = CStr(AppState.FourthGame.MinNumber(1))
        AppState.FourthGame.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.FourthGame.Answer(1) = TextCodec.GetString("LQA=")
        ' MinNumber runs 2, 4, 8, 10, 16. It doubles for two steps, then rises by 2 and then by 6,
        ' so past level 3 it is not a power-of-two series.
        AppState.FourthGame.MinNumber(2) = 4
        AppState.FourthGame.MathSentence(2) = CStr(AppState.FourthGame.MinNumber(2))
        AppState.FourthGame.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.FourthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.FourthGame.MinNumber(3) = 8
        AppState.FourthGame.MathSentence(3) = CStr(AppState.FourthGame.MinNumber(3))
        AppState.FourthGame.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.FourthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FourthGame.MinNumber(4) = 10
        AppState.FourthGame.MathSentence(4) = CStr(AppState.FourthGame.MinNumber(4))
        AppState.FourthGame.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.FourthGame.Answer(4) = TextCodec.GetString("LQA=")
        ' At level 5 the sentence is the bare text "16".
        AppState.FourthGame.MinNumber(5) = 16
        AppState.FourthGame.MathSentence(5) = CStr(AppState.FourthGame.MinNumber(5))
        AppState.FourthGame.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.FourthGame.Answer(5) = TextCodec.GetString("LQA=")
        ' Of the grids with CustomQuestion True at level 1, FourthGame is the only one whose
        ' MathSentence is a bare number. FirstGame, TwelfthGame, ThirteenthGame, TenthGame and
        ' EleventhGame all join two numbers with the separator.
        AppState.FourthGame.CustomQuestion(1) = True
        AppState.FourthGame.CustomQuestion(2) = False
        AppState.FourthGame.CustomQuestion(3) = False
        AppState.FourthGame.CustomQuestion(4) = False
        AppState.FourthGame.CustomQuestion(5) = False

        ' FifthGame assigns only QuizLength from the numeric fields. MathSentence and Answer are
        ' the same fixed text at every level. QuizString is the length plus the suffix, so 70
        ' gives text starting with "70".
        AppState.FifthGame.QuizLength(1) = 70
        ' FifthGame writes none of MaxNumber, MinNumber or TargetNumber, so all three keep their
        ' earlier values at every level. MathSentence does not read them.
        AppState.FifthGame.MathSentence(1) = TextCodec.GetString("LQA=")
        AppState.FifthGame.QuizString(1) = CStr(AppState.FifthGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.FifthGame.Answer(1) = TextCodec.GetString("LQA=")
        ' FifthGame's lengths, 70, 90, 120, 150, 240, rise by 20, 30, 30 and 90. At levels 4 and 5
        ' they meet FirstGame's values, 150 and 240.
        AppState.FifthGame.QuizLength(2) = 90
        AppState.FifthGame.MathSentence(2) = TextCodec.GetString("LQA=")
        AppState.FifthGame.QuizString(2) = CStr(AppState.FifthGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.FifthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.FifthGame.QuizLength(3) = 120
        AppState.FifthGame.MathSentence(3) = TextCodec.GetString("LQA=")
        AppState.FifthGame.QuizString(3) = CStr(AppState.FifthGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.FifthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FifthGame.QuizLength(4) = 150
        AppState.FifthGame.MathSentence(4) = TextCodec.GetString("LQA=")
        AppState.FifthGame.QuizString(4) = CStr(AppState.FifthGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.FifthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.FifthGame.QuizLength(5) = 240
        AppState.FifthGame.MathSentence(5) = TextCodec.GetString("LQA=")
        AppState.FifthGame.QuizString(5) = CStr(AppState.FifthGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.FifthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.FifthGame.CustomQuestion(1) = False
        AppState.FifthGame.CustomQuestion(2) = False
        AppState.FifthGame.CustomQuestion(3) = False
        AppState.FifthGame.CustomQuestion(4) = False
        AppState.FifthGame.CustomQuestion(5) = False

        ' SixthGame works the other way round from the grids above. Answer is built from
        ' TargetNumber, so 24 gives "24", while MathSentence and QuizString are fixed text.
        ' Changing TargetNumber after this line leaves Answer holding the old number. The targets
        ' climb 24, 40, 60, 80, 100, which is a step of 16 and then steps of 20.
        AppState.SixthGame.TargetNumber(1) = 24
        ' MathSentence and QuizString here pass the same TextCodec argument that every fixed
        ' Answer above passes. In SixthGame, the text other grids keep in Answer sits in these two
        ' fields instead.
        AppState.SixthGame.MathSentence(1) = TextCodec.GetString("LQA=")
        AppState.SixthGame.QuizString(1) = TextCodec.GetString("LQA=")
        ' Answer reads TargetNumber(1) after the line above has set it. Placing this line earlier
        ' would store the text of whatever the slot held before.
        AppState.SixthGame.Answer(1) = CStr(AppState.SixthGame.TargetNumber(1))
        ' SixthGame writes no MaxNumber, MinNumber or QuizLength at any level, and nothing in its
        ' section reads them.
        AppState.SixthGame.TargetNumber(2) = 40
        AppState.SixthGame.MathSentence(2) = TextCodec.GetString("LQA=")
        AppState.SixthGame.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.SixthGame.Answer(2) = CStr(AppState.SixthGame.TargetNumber(2))
        AppState.SixthGame.TargetNumber(3) = 60
        AppState.SixthGame.MathSentence(3) = TextCodec.GetString("LQA=")
        AppState.SixthGame.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.SixthGame.Answer(3) = CStr(AppState.SixthGame.TargetNumber(3))
        AppState.SixthGame.TargetNumber(4) = 80
        AppState.SixthGame.MathSentence(4) = TextCodec.GetString("LQA=")
        AppState.SixthGame.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.SixthGame.Answer(4) = CStr(AppState.SixthGame.TargetNumber(4))
        ' At level 5 the Answer text is "100", three characters long, against two characters at
        ' every other SixthGame level.
        AppState.SixthGame.TargetNumber(5) = 100
        AppState.SixthGame.MathSentence(5) = TextCodec.GetString("LQA=")
        AppState.SixthGame.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.SixthGame.Answer(5) = CStr(AppState.SixthGame.TargetNumber(5))
        AppState.SixthGame.CustomQuestion(1) = False
        AppState.SixthGame.CustomQuestion(2) = False
        AppState.SixthGame.CustomQuestion(3) = False
        AppState.SixthGame.CustomQuestion(4) = False
        AppState.SixthGame.CustomQuestion(5) = False

        ' SeventhGame keeps the number at 15 throughout. Levels 3 and 4 share the length 360, and
        ' level 5 goes to 540.
        AppState.SeventhGame.MaxNumber(1) = 15
        AppState.SeventhGame.MinNumber(1) = 15
        ' SeventhGame's lengths double twice (90, 180, 360), hold at 360 for level 4, then rise by
        ' half to 540. Levels 3 and 4 also share the number 15, so every field this method writes
        ' for those two levels is identical.
        AppState.SeventhGame.QuizLength(1) = 90
        AppState.SeventhGame.MathSentence(1) = CStr(AppState.SeventhGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGame.MinNumber(1))
        AppState.SeventhGame.QuizString(1) = CStr(AppState.SeventhGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.SeventhGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.SeventhGame.MaxNumber(2) = 15
        AppState.SeventhGame.MinNumber(2) = 15
        AppState.SeventhGame.QuizLength(2) = 180
        AppState.SeventhGame.MathSentence(2) = CStr(AppState.SeventhGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGame.MinNumber(2))
        AppState.SeventhGame.QuizString(2) = CStr(AppState.SeventhGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.SeventhGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.SeventhGame.MaxNumber(3) = 15
        AppState.SeventhGame.MinNumber(3) = 15
        AppState.SeventhGame.QuizLength(3) = 360
        AppState.SeventhGame.MathSentence(3) = CStr(AppState.SeventhGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGame.MinNumber(3))
        AppState.SeventhGame.QuizString(3) = CStr(AppState.SeventhGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.SeventhGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.SeventhGame.MaxNumber(4) = 15
        AppState.SeventhGame.MinNumber(4) = 15
        AppState.SeventhGame.QuizLength(4) = 360
        AppState.SeventhGame.MathSentence(4) = CStr(AppState.SeventhGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGame.MinNumber(4))
        AppState.SeventhGame.QuizString(4) = CStr(AppState.SeventhGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.SeventhGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.SeventhGame.MaxNumber(5) = 15
        AppState.SeventhGame.MinNumber(5) = 15
        AppState.SeventhGame.QuizLength(5) = 540
        AppState.SeventhGame.MathSentence(5) = CStr(AppState.SeventhGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.SeventhGame.MinNumber(5))
        AppState.SeventhGame.QuizString(5) = CStr(AppState.SeventhGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.SeventhGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.SeventhGame.CustomQuestion(1) = False
        AppState.SeventhGame.CustomQuestion(2) = False
        AppState.SeventhGame.CustomQuestion(3) = False
        AppState.SeventhGame.CustomQuestion(4) = False
        AppState.SeventhGame.CustomQuestion(5) = False

        ' Same layout as FifthGame. Only QuizLength varies, and it sets the number in QuizString:
        ' 60, 90, 180, 240, 480.
        AppState.EighthGame.QuizLength(1) = 60
        ' EighthGame writes no MaxNumber, MinNumber or TargetNumber, like FifthGame. Its
        ' MathSentence carries no number.
        AppState.EighthGame.MathSentence(1) = TextCodec.GetString("LQA=")
        AppState.EighthGame.QuizString(1) = CStr(AppState.EighthGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.EighthGame.Answer(1) = TextCodec.GetString("LQA=")
        ' Lengths run 60, 90, 180, 240, 480. That is a rise by half, a doubling, a rise by a
        ' third, then another doubling.
        AppState.EighthGame.QuizLength(2) = 90
        AppState.EighthGame.MathSentence(2) = TextCodec.GetString("LQA=")
        AppState.EighthGame.QuizString(2) = CStr(AppState.EighthGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.EighthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.EighthGame.QuizLength(3) = 180
        AppState.EighthGame.MathSentence(3) = TextCodec.GetString("LQA=")
        AppState.EighthGame.QuizString(3) = CStr(AppState.EighthGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.EighthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.EighthGame.QuizLength(4) = 240
        AppState.EighthGame.MathSentence(4) = TextCodec.GetString("LQA=")
        AppState.EighthGame.QuizString(4) = CStr(AppState.EighthGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.EighthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.EighthGame.QuizLength(5) = 480
        AppState.EighthGame.MathSentence(5) = TextCodec.GetString("LQA=")
        AppState.EighthGame.QuizString(5) = CStr(AppState.EighthGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.EighthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.EighthGame.CustomQuestion(1) = False
        AppState.EighthGame.CustomQuestion(2) = False
        AppState.EighthGame.CustomQuestion(3) = False
        AppState.EighthGame.CustomQuestion(4) = False
        AppState.EighthGame.CustomQuestion(5) = False

        ' NinthGame's lengths run far above the other grids, from 480 to 3000. At level 5,
        ' QuizString starts with "3000".
        AppState.NinthGame.QuizLength(1) = 480
        ' NinthGame writes no MaxNumber, MinNumber or TargetNumber either. Only QuizLength and the
        ' QuizString built from it change between levels.
        AppState.NinthGame.MathSentence(1) = TextCodec.GetString("LQA=")
        AppState.NinthGame.QuizString(1) = CStr(AppState.NinthGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.NinthGame.Answer(1) = TextCodec.GetString("LQA=")
        ' Growth: 480 to 720 is 1.5 times, 720 to 900 is 1.25 times, 900 to 1500 is 5/3 times, and
        ' 1500 to 3000 doubles. Level 1's 480 already equals EighthGame's level 5 value.
        AppState.NinthGame.QuizLength(2) = 720
        AppState.NinthGame.MathSentence(2) = TextCodec.GetString("LQA=")
        AppState.NinthGame.QuizString(2) = CStr(AppState.NinthGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.NinthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.NinthGame.QuizLength(3) = 900
        AppState.NinthGame.MathSentence(3) = TextCodec.GetString("LQA=")
        AppState.NinthGame.QuizString(3) = CStr(AppState.NinthGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.NinthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.NinthGame.QuizLength(4) = 1500
        AppState.NinthGame.MathSentence(4) = TextCodec.GetString("LQA=")
        AppState.NinthGame.QuizString(4) = CStr(AppState.NinthGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.NinthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.NinthGame.QuizLength(5) = 3000
        AppState.NinthGame.MathSentence(5) = TextCodec.GetString("LQA=")
        AppState.NinthGame.QuizString(5) = CStr(AppState.NinthGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.NinthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.NinthGame.CustomQuestion(1) = False
        AppState.NinthGame.CustomQuestion(2) = False
        AppState.NinthGame.CustomQuestion(3) = False
        AppState.NinthGame.CustomQuestion(4) = False
        AppState.NinthGame.CustomQuestion(5) = False

        ' TenthGame keeps the number at 7 for all levels. Only the quiz length grows: 70, 120,
        ' 150, 210, 300.
        AppState.TenthGame.MaxNumber(1) = 7
        ' TenthGame writes no TargetNumber at any level, so those slots keep their prior values.
        ' With 7 at every level, all five MathSentence texts match: "7", the separator, "7".
        AppState.TenthGame.MinNumber(1) = 7
        AppState.TenthGame.QuizLength(1) = 70
        AppState.TenthGame.MathSentence(1) = CStr(AppState.TenthGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGame.MinNumber(1))
        AppState.TenthGame.QuizString(1) = CStr(AppState.TenthGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.TenthGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.TenthGame.MaxNumber(2) = 7
        AppState.TenthGame.MinNumber(2) = 7
        ' TenthGame's lengths, 70, 120, 150, 210, 300, rise by 50, 30, 60 and 90.
        AppState.TenthGame.QuizLength(2) = 120
        AppState.TenthGame.MathSentence(2) = CStr(AppState.TenthGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGame.MinNumber(2))
        AppState.TenthGame.QuizString(2) = CStr(AppState.TenthGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.TenthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.TenthGame.MaxNumber(3) = 7
        AppState.TenthGame.MinNumber(3) = 7
        AppState.TenthGame.QuizLength(3) = 150
        AppState.TenthGame.MathSentence(3) = CStr(AppState.TenthGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGame.MinNumber(3))
        AppState.TenthGame.QuizString(3) = CStr(AppState.TenthGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.TenthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.TenthGame.MaxNumber(4) = 7
        AppState.TenthGame.MinNumber(4) = 7
        AppState.TenthGame.QuizLength(4) = 210
        AppState.TenthGame.MathSentence(4) = CStr(AppState.TenthGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGame.MinNumber(4))
        AppState.TenthGame.QuizString(4) = CStr(AppState.TenthGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.TenthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.TenthGame.MaxNumber(5) = 7
        AppState.TenthGame.MinNumber(5) = 7
        AppState.TenthGame.QuizLength(5) = 300
        AppState.TenthGame.MathSentence(5) = CStr(AppState.TenthGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.TenthGame.MinNumber(5))
        AppState.TenthGame.QuizString(5) = CStr(AppState.TenthGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.TenthGame.Answer(5) = TextCodec.GetString("LQA=")
        ' True at level 1 only, as in FirstGame.
        AppState.TenthGame.CustomQuestion(1) = True
        AppState.TenthGame.CustomQuestion(2) = False
        AppState.TenthGame.CustomQuestion(3) = False
        AppState.TenthGame.CustomQuestion(4) = False
        AppState.TenthGame.CustomQuestion(5) = False

        ' EleventhGame assigns no QuizLength. Its QuizString is the same fixed text as Answer
        ' rather than a count, while MathSentence still joins MaxNumber and MinNumber, for example
        ' "5", the separator, "5".
        AppState.EleventhGame.MaxNumber(1) = 5
        AppState.EleventhGame.MinNumber(1) = 5
        AppState.EleventhGame.MathSentence(1) = CStr(AppState.EleventhGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGame.MinNumber(1))
        AppState.EleventhGame.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.EleventhGame.Answer(1) = TextCodec.GetString("LQA=")
        ' EleventhGame writes no TargetNumber either. Its number rises by 1 per level from 5 to 8,
        ' then by 2 to reach 10 at level 5.
        AppState.EleventhGame.MaxNumber(2) = 6
        AppState.EleventhGame.MinNumber(2) = 6
        AppState.EleventhGame.MathSentence(2) = CStr(AppState.EleventhGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGame.MinNumber(2))
        AppState.EleventhGame.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.EleventhGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.EleventhGame.MaxNumber(3) = 7
        AppState.EleventhGame.MinNumber(3) = 7
        AppState.EleventhGame.MathSentence(3) = CStr(AppState.EleventhGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGame.MinNumber(3))
        AppState.EleventhGame.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.EleventhGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.EleventhGame.MaxNumber(4) = 8
        AppState.EleventhGame.MinNumber(4) = 8
        AppState.EleventhGame.MathSentence(4) = CStr(AppState.EleventhGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGame.MinNumber(4))
        AppState.EleventhGame.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.EleventhGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.EleventhGame.MaxNumber(5) = 10
        AppState.EleventhGame.MinNumber(5) = 10
        AppState.EleventhGame.MathSentence(5) = CStr(AppState.EleventhGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.EleventhGame.MinNumber(5))
        AppState.EleventhGame.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.EleventhGame.Answer(5) = TextCodec.GetString("LQA=")
        ' Level 1 is True here even though its QuizString holds no count, unlike the joined-number
        ' grids above that also start with True.
        AppState.EleventhGame.CustomQuestion(1) = True
        AppState.EleventhGame.CustomQuestion(2) = False
        AppState.EleventhGame.CustomQuestion(3) = False
        AppState.EleventhGame.CustomQuestion(4) = False
        AppState.EleventhGame.CustomQuestion(5) = False

        ' FourteenthGame uses 5 at levels 1 and 2 and 10 from level 3 on. The quiz lengths run 60,
        ' 120, 180, 360, 480.
        AppState.FourteenthGame.MaxNumber(1) = 5
        ' FourteenthGame writes no TargetNumber at any level. Levels 1 and 2 share one
        ' MathSentence ("5", separator, "5") and levels 3 to 5 share another ("10", separator,
        ' "10").
        AppState.FourteenthGame.MinNumber(1) = 5
        AppState.FourteenthGame.QuizLength(1) = 60
        AppState.FourteenthGame.MathSentence(1) = CStr(AppState.FourteenthGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGame.MinNumber(1))
        AppState.FourteenthGame.QuizString(1) = CStr(AppState.FourteenthGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.FourteenthGame.MaxNumber(2) = 5
        AppState.FourteenthGame.MinNumber(2) = 5
        ' Lengths 60, 120, 180, 360, 480 step by 60, 60, 180 and 120. Level 2 doubles level 1 and
        ' level 4 doubles level 3.
        AppState.FourteenthGame.QuizLength(2) = 120
        AppState.FourteenthGame.MathSentence(2) = CStr(AppState.FourteenthGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGame.MinNumber(2))
        AppState.FourteenthGame.QuizString(2) = CStr(AppState.FourteenthGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.FourteenthGame.MaxNumber(3) = 10
        AppState.FourteenthGame.MinNumber(3) = 10
        AppState.FourteenthGame.QuizLength(3) = 180
        AppState.FourteenthGame.MathSentence(3) = CStr(AppState.FourteenthGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGame.MinNumber(3))
        AppState.FourteenthGame.QuizString(3) = CStr(AppState.FourteenthGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FourteenthGame.MaxNumber(4) = 10
        AppState.FourteenthGame.MinNumber(4) = 10
        AppState.FourteenthGame.QuizLength(4) = 360
        AppState.FourteenthGame.MathSentence(4) = CStr(AppState.FourteenthGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGame.MinNumber(4))
        AppState.FourteenthGame.QuizString(4) = CStr(AppState.FourteenthGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.FourteenthGame.MaxNumber(5) = 10
        AppState.FourteenthGame.MinNumber(5) = 10
        AppState.FourteenthGame.QuizLength(5) = 480
        AppState.FourteenthGame.MathSentence(5) = CStr(AppState.FourteenthGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.FourteenthGame.MinNumber(5))
        AppState.FourteenthGame.QuizString(5) = CStr(AppState.FourteenthGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.FourteenthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.FourteenthGame.CustomQuestion(1) = False
        AppState.FourteenthGame.CustomQuestion(2) = False
        AppState.FourteenthGame.CustomQuestion(3) = False
        AppState.FourteenthGame.CustomQuestion(4) = False
        AppState.FourteenthGame.CustomQuestion(5) = False

        ' FifteenthGame's number grows at every level (7, 10, 15, 20, 25), and TargetNumber is -1
        ' at all five levels.
        AppState.FifteenthGame.MaxNumber(1) = 7
        AppState.FifteenthGame.MinNumber(1) = 7
        ' FifteenthGame's lengths, 60, 120, 240, 300, 480, double for two steps, then rise by 60
        ' and by 180.
        AppState.FifteenthGame.QuizLength(1) = 60
        ' From this grid to the end of the method, every grid writes TargetNumber as -1 at all
        ' five levels.
        AppState.FifteenthGame.TargetNumber(1) = -1
        AppState.FifteenthGame.MathSentence(1) = CStr(AppState.FifteenthGame.MaxNumber(1)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGame.MinNumber(1))
        AppState.FifteenthGame.QuizString(1) = CStr(AppState.FifteenthGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGame.Answer(1) = TextCodec.GetString("LQA=")
        ' The number steps by 3, 5, 5 and 5 (7, 10, 15, 20, 25), so all five MathSentence texts
        ' differ.
        AppState.FifteenthGame.MaxNumber(2) = 10
        AppState.FifteenthGame.MinNumber(2) = 10
        AppState.FifteenthGame.QuizLength(2) = 120
        AppState.FifteenthGame.TargetNumber(2) = -1
        AppState.FifteenthGame.MathSentence(2) = CStr(AppState.FifteenthGame.MaxNumber(2)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGame.MinNumber(2))
        AppState.FifteenthGame.QuizString(2) = CStr(AppState.FifteenthGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.FifteenthGame.MaxNumber(3) = 15
        AppState.FifteenthGame.MinNumber(3) = 15
        AppState.FifteenthGame.QuizLength(3) = 240
        AppState.FifteenthGame.TargetNumber(3) = -1
        AppState.FifteenthGame.MathSentence(3) = CStr(AppState.FifteenthGame.MaxNumber(3)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGame.MinNumber(3))
        AppState.FifteenthGame.QuizString(3) = CStr(AppState.FifteenthGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.FifteenthGame.MaxNumber(4) = 20
        AppState.FifteenthGame.MinNumber(4) = 20
        AppState.FifteenthGame.QuizLength(4) = 300
        AppState.FifteenthGame.TargetNumber(4) = -1
        AppState.FifteenthGame.MathSentence(4) = CStr(AppState.FifteenthGame.MaxNumber(4)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGame.MinNumber(4))
        AppState.FifteenthGame.QuizString(4) = CStr(AppState.FifteenthGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.FifteenthGame.MaxNumber(5) = 25
        AppState.FifteenthGame.MinNumber(5) = 25
        AppState.FifteenthGame.QuizLength(5) = 480
        AppState.FifteenthGame.TargetNumber(5) = -1
        AppState.FifteenthGame.MathSentence(5) = CStr(AppState.FifteenthGame.MaxNumber(5)) + TextCodec.GetString("LwA=") + CStr(AppState.FifteenthGame.MinNumber(5))
        AppState.FifteenthGame.QuizString(5) = CStr(AppState.FifteenthGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.FifteenthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.FifteenthGame.CustomQuestion(1) = False
        AppState.FifteenthGame.CustomQuestion(2) = False
        AppState.FifteenthGame.CustomQuestion(3) = False
        AppState.FifteenthGame.CustomQuestion(4) = False
        AppState.FifteenthGame.CustomQuestion(5) = False

        ' SixteenthGame sets QuizLength to -1 and gives each level its own literal QuizString
        ' instead of building it from QuizLength. A change to one of the two therefore does not
        ' carry over to the other. MathSentence is the bare MinNumber with no separator, for
        ' example "5" at level 1. MaxNumber is never assigned for this grid.
        AppState.SixteenthGame.MinNumber(1) = 5
        ' QuizLength is -1 at every level here, while QuizString holds level-specific fixed text.
        ' Code that reads QuizLength for this grid sees -1 whatever QuizString shows.
        AppState.SixteenthGame.QuizLength(1) = -1
        AppState.SixteenthGame.TargetNumber(1) = -1
        ' CStr(5) gives "5". Only MinNumber feeds the sentence, and it runs 5, 7, 9, 12, 15.
        AppState.SixteenthGame.MathSentence(1) = CStr(AppState.SixteenthGame.MinNumber(1))
        ' Each of the five levels passes a different TextCodec argument. So unlike the shared
        ' fixed Answer text, QuizString varies between levels even though QuizLength does not.
        AppState.SixteenthGame.QuizString(1) = TextCodec.GetString("MQAyADAAcwA=")
        AppState.SixteenthGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.SixteenthGame.MinNumber(2) = 7
        AppState.SixteenthGame.QuizLength(2) = -1
        AppState.SixteenthGame.TargetNumber(2) = -1
        AppState.SixteenthGame.MathSentence(2) = CStr(AppState.SixteenthGame.MinNumber(2))
        AppState.SixteenthGame.QuizString(2) = TextCodec.GetString("MQA4ADAAcwA=")
        AppState.SixteenthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.SixteenthGame.MinNumber(3) = 9
        AppState.SixteenthGame.QuizLength(3) = -1
        AppState.SixteenthGame.TargetNumber(3) = -1
        AppState.SixteenthGame.MathSentence(3) = CStr(AppState.SixteenthGame.MinNumber(3))
        AppState.SixteenthGame.QuizString(3) = TextCodec.GetString("MgA0ADAAcwA=")
        AppState.SixteenthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.SixteenthGame.MinNumber(4) = 12
        AppState.SixteenthGame.QuizLength(4) = -1
        AppState.SixteenthGame.TargetNumber(4) = -1
        AppState.SixteenthGame.MathSentence(4) = CStr(AppState.SixteenthGame.MinNumber(4))
        AppState.SixteenthGame.QuizString(4) = TextCodec.GetString("MwAwADAAcwA=")
        AppState.SixteenthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.SixteenthGame.MinNumber(5) = 15
        AppState.SixteenthGame.QuizLength(5) = -1
        AppState.SixteenthGame.TargetNumber(5) = -1
        AppState.SixteenthGame.MathSentence(5) = CStr(AppState.SixteenthGame.MinNumber(5))
        AppState.SixteenthGame.QuizString(5) = TextCodec.GetString("NgAwADAAcwA=")
        AppState.SixteenthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.SixteenthGame.CustomQuestion(1) = False
        AppState.SixteenthGame.CustomQuestion(2) = False
        AppState.SixteenthGame.CustomQuestion(3) = False
        AppState.SixteenthGame.CustomQuestion(4) = False
        AppState.SixteenthGame.CustomQuestion(5) = False

        ' MaxNumber is assigned here but MathSentence reads only MinNumber. Because both hold the
        ' same number at every level, the text matches either one. Changing MaxNumber alone would
        ' not show up in the sentence. QuizLength is -1, and QuizString is the same fixed text as
        ' Answer rather than a count.
        AppState.SeventeenthGame.MaxNumber(1) = 6
        ' SeventeenthGame's numbers go 6, 7, 8, 10, 12. QuizLength is -1 and QuizString is fixed
        ' at every level, so MathSentence is the only written text that tells the levels apart.
        AppState.SeventeenthGame.MinNumber(1) = 6
        AppState.SeventeenthGame.QuizLength(1) = -1
        AppState.SeventeenthGame.TargetNumber(1) = -1
        AppState.SeventeenthGame.MathSentence(1) = CStr(AppState.SeventeenthGame.MinNumber(1))
        AppState.SeventeenthGame.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.MaxNumber(2) = 7
        AppState.SeventeenthGame.MinNumber(2) = 7
        AppState.SeventeenthGame.QuizLength(2) = -1
        AppState.SeventeenthGame.TargetNumber(2) = -1
        AppState.SeventeenthGame.MathSentence(2) = CStr(AppState.SeventeenthGame.MinNumber(2))
        AppState.SeventeenthGame.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.MaxNumber(3) = 8
        AppState.SeventeenthGame.MinNumber(3) = 8
        AppState.SeventeenthGame.QuizLength(3) = -1
        AppState.SeventeenthGame.TargetNumber(3) = -1
        AppState.SeventeenthGame.MathSentence(3) = CStr(AppState.SeventeenthGame.MinNumber(3))
        AppState.SeventeenthGame.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.MaxNumber(4) = 10
        AppState.SeventeenthGame.MinNumber(4) = 10
        AppState.SeventeenthGame.QuizLength(4) = -1
        AppState.SeventeenthGame.TargetNumber(4) = -1
        AppState.SeventeenthGame.MathSentence(4) = CStr(AppState.SeventeenthGame.MinNumber(4))
        AppState.SeventeenthGame.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.MaxNumber(5) = 12
        AppState.SeventeenthGame.MinNumber(5) = 12
        AppState.SeventeenthGame.QuizLength(5) = -1
        AppState.SeventeenthGame.TargetNumber(5) = -1
        AppState.SeventeenthGame.MathSentence(5) = CStr(AppState.SeventeenthGame.MinNumber(5))
        AppState.SeventeenthGame.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.SeventeenthGame.CustomQuestion(1) = False
        AppState.SeventeenthGame.CustomQuestion(2) = False
        AppState.SeventeenthGame.CustomQuestion(3) = False
        AppState.SeventeenthGame.CustomQuestion(4) = False
        AppState.SeventeenthGame.CustomQuestion(5) = False

        ' Same layout as SeventeenthGame. The sentence comes from MinNumber only, QuizLength is -1
        ' and QuizString is fixed text. The numbers rise 8, 10, 12, 14, 16.
        AppState.EighteenthGame.MaxNumber(1) = 8
        ' EighteenthGame steps by 2 at each level, so the sentences are the bare texts "8", "10",
        ' "12", "14", "16".
        AppState.EighteenthGame.MinNumber(1) = 8
        AppState.EighteenthGame.QuizLength(1) = -1
        AppState.EighteenthGame.TargetNumber(1) = -1
        AppState.EighteenthGame.MathSentence(1) = CStr(AppState.EighteenthGame.MinNumber(1))
        AppState.EighteenthGame.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.MaxNumber(2) = 10
        AppState.EighteenthGame.MinNumber(2) = 10
        AppState.EighteenthGame.QuizLength(2) = -1
        AppState.EighteenthGame.TargetNumber(2) = -1
        AppState.EighteenthGame.MathSentence(2) = CStr(AppState.EighteenthGame.MinNumber(2))
        AppState.EighteenthGame.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.MaxNumber(3) = 12
        AppState.EighteenthGame.MinNumber(3) = 12
        AppState.EighteenthGame.QuizLength(3) = -1
        AppState.EighteenthGame.TargetNumber(3) = -1
        AppState.EighteenthGame.MathSentence(3) = CStr(AppState.EighteenthGame.MinNumber(3))
        AppState.EighteenthGame.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.MaxNumber(4) = 14
        AppState.EighteenthGame.MinNumber(4) = 14
        AppState.EighteenthGame.QuizLength(4) = -1
        AppState.EighteenthGame.TargetNumber(4) = -1
        AppState.EighteenthGame.MathSentence(4) = CStr(AppState.EighteenthGame.MinNumber(4))
        AppState.EighteenthGame.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.MaxNumber(5) = 16
        AppState.EighteenthGame.MinNumber(5) = 16
        AppState.EighteenthGame.QuizLength(5) = -1
        AppState.EighteenthGame.TargetNumber(5) = -1
        AppState.EighteenthGame.MathSentence(5) = CStr(AppState.EighteenthGame.MinNumber(5))
        AppState.EighteenthGame.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.EighteenthGame.CustomQuestion(1) = False
        AppState.EighteenthGame.CustomQuestion(2) = False
        AppState.EighteenthGame.CustomQuestion(3) = False
        AppState.EighteenthGame.CustomQuestion(4) = False
        AppState.EighteenthGame.CustomQuestion(5) = False

        ' The sentence comes from MinNumber alone, as in SeventeenthGame. QuizString is still
        ' built from QuizLength, so 120 gives text starting with "120".
        AppState.NineteenthGame.MaxNumber(1) = 5
        ' MaxNumber and MinNumber run 5, 5, 10, 10, 10, so levels 1 and 2 share one MathSentence
        ' and levels 3 to 5 share another. Unlike SeventeenthGame and EighteenthGame, QuizLength
        ' here is a real count.
        AppState.NineteenthGame.MinNumber(1) = 5
        ' Lengths step evenly by 60: 120, 180, 240, 300, 360.
        AppState.NineteenthGame.QuizLength(1) = 120
        AppState.NineteenthGame.TargetNumber(1) = -1
        AppState.NineteenthGame.MathSentence(1) = CStr(AppState.NineteenthGame.MinNumber(1))
        AppState.NineteenthGame.QuizString(1) = CStr(AppState.NineteenthGame.QuizLength(1)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.NineteenthGame.MaxNumber(2) = 5
        AppState.NineteenthGame.MinNumber(2) = 5
        AppState.NineteenthGame.QuizLength(2) = 180
        AppState.NineteenthGame.TargetNumber(2) = -1
        AppState.NineteenthGame.MathSentence(2) = CStr(AppState.NineteenthGame.MinNumber(2))
        AppState.NineteenthGame.QuizString(2) = CStr(AppState.NineteenthGame.QuizLength(2)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.NineteenthGame.MaxNumber(3) = 10
        AppState.NineteenthGame.MinNumber(3) = 10
        AppState.NineteenthGame.QuizLength(3) = 240
        AppState.NineteenthGame.TargetNumber(3) = -1
        AppState.NineteenthGame.MathSentence(3) = CStr(AppState.NineteenthGame.MinNumber(3))
        AppState.NineteenthGame.QuizString(3) = CStr(AppState.NineteenthGame.QuizLength(3)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.NineteenthGame.MaxNumber(4) = 10
        AppState.NineteenthGame.MinNumber(4) = 10
        AppState.NineteenthGame.QuizLength(4) = 300
        AppState.NineteenthGame.TargetNumber(4) = -1
        AppState.NineteenthGame.MathSentence(4) = CStr(AppState.NineteenthGame.MinNumber(4))
        AppState.NineteenthGame.QuizString(4) = CStr(AppState.NineteenthGame.QuizLength(4)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.NineteenthGame.MaxNumber(5) = 10
        AppState.NineteenthGame.MinNumber(5) = 10
        AppState.NineteenthGame.QuizLength(5) = 360
        AppState.NineteenthGame.TargetNumber(5) = -1
        AppState.NineteenthGame.MathSentence(5) = CStr(AppState.NineteenthGame.MinNumber(5))
        AppState.NineteenthGame.QuizString(5) = CStr(AppState.NineteenthGame.QuizLength(5)) + TextCodec.GetString("cwA=")
        AppState.NineteenthGame.Answer(5) = TextCodec.GetString("LQA=")
        AppState.NineteenthGame.CustomQuestion(1) = False
        AppState.NineteenthGame.CustomQuestion(2) = False
        AppState.NineteenthGame.CustomQuestion(3) = False
        AppState.NineteenthGame.CustomQuestion(4) = False
        AppState.NineteenthGame.CustomQuestion(5) = False

        ' Same layout as SeventeenthGame. The sentence comes from MinNumber only, QuizLength is -1
        ' and QuizString is fixed text. The numbers go 5, 7, 10, 10, 15.
        AppState.TwentiethGame.MaxNumber(1) = 5
        ' TwentiethGame's numbers run 5, 7, 10, 10, 15. Levels 3 and 4 therefore get identical
        ' values in every field this method writes.
        AppState.TwentiethGame.MinNumber(1) = 5
        AppState.TwentiethGame.QuizLength(1) = -1
        AppState.TwentiethGame.TargetNumber(1) = -1
        AppState.TwentiethGame.MathSentence(1) = CStr(AppState.TwentiethGame.MinNumber(1))
        AppState.TwentiethGame.QuizString(1) = TextCodec.GetString("LQA=")
        AppState.TwentiethGame.Answer(1) = TextCodec.GetString("LQA=")
        AppState.TwentiethGame.MaxNumber(2) = 7
        AppState.TwentiethGame.MinNumber(2) = 7
        AppState.TwentiethGame.QuizLength(2) = -1
        AppState.TwentiethGame.TargetNumber(2) = -1
        AppState.TwentiethGame.MathSentence(2) = CStr(AppState.TwentiethGame.MinNumber(2))
        AppState.TwentiethGame.QuizString(2) = TextCodec.GetString("LQA=")
        AppState.TwentiethGame.Answer(2) = TextCodec.GetString("LQA=")
        AppState.TwentiethGame.MaxNumber(3) = 10
        AppState.TwentiethGame.MinNumber(3) = 10
        AppState.TwentiethGame.QuizLength(3) = -1
        AppState.TwentiethGame.TargetNumber(3) = -1
        AppState.TwentiethGame.MathSentence(3) = CStr(AppState.TwentiethGame.MinNumber(3))
        AppState.TwentiethGame.QuizString(3) = TextCodec.GetString("LQA=")
        AppState.TwentiethGame.Answer(3) = TextCodec.GetString("LQA=")
        AppState.TwentiethGame.MaxNumber(4) = 10
        AppState.TwentiethGame.MinNumber(4) = 10
        AppState.TwentiethGame.QuizLength(4) = -1
        AppState.TwentiethGame.TargetNumber(4) = -1
        AppState.TwentiethGame.MathSentence(4) = CStr(AppState.TwentiethGame.MinNumber(4))
        AppState.TwentiethGame.QuizString(4) = TextCodec.GetString("LQA=")
        AppState.TwentiethGame.Answer(4) = TextCodec.GetString("LQA=")
        AppState.TwentiethGame.MaxNumber(5) = 15
        AppState.TwentiethGame.MinNumber(5) = 15
        AppState.TwentiethGame.QuizLength(5) = -1
        AppState.TwentiethGame.TargetNumber(5) = -1
        AppState.TwentiethGame.MathSentence(5) = CStr(AppState.TwentiethGame.MinNumber(5))
        AppState.TwentiethGame.QuizString(5) = TextCodec.GetString("LQA=")
        AppState.TwentiethGame.Answer(5) = TextCodec.GetString("LQA=")
        ' Nothing follows these writes: the method returns no value and runs no final check.
        ' Callers see its result only through AppState.
        AppState.TwentiethGame.CustomQuestion(1) = False
        AppState.TwentiethGame.CustomQuestion(2) = False
        AppState.TwentiethGame.CustomQuestion(3) = False
        AppState.TwentiethGame.CustomQuestion(4) = False
        AppState.TwentiethGame.CustomQuestion(5) = False

    End Sub

End Module
End Namespace
