' Holds the program's shared state as module-level fields: flags, layout numbers, images and
' bitmaps, fonts, brushes and pens, sound handles, twenty GameSettings records, the round state
' and eleven pupil records. Most fields start at their type's default, so reference fields are
' Nothing, and the array fields inside the structures stay Nothing until sized. NewSizedRecord
' uses reflection to build a structure of a given type with every public array field set to six
' elements. SizeGameSettings calls it once per GameSettings field, so it must run before any
' game's arrays are indexed. PupilRecords is not sized here.
Imports System.Drawing.Imaging

Namespace Imaging
''' <summary>
''' As a module, every member is Shared and can be named without the AppState prefix. The field
''' initializers (fonts, brushes, pens, SelectedPage, IsVisible) run once, when the module is first
''' used.
''' </summary>
Module AppState
    Public IsReady As Boolean
    ''' <summary>
    ''' Starts at 0 until assigned, so any size multiplied by it before then comes out as 0.
    ''' </summary>
    Public ScaleFactor As Double
    Public OffsetX As Double
    Public FrameIndex As Integer
    Public StatusText As String
    ''' <summary>
    ''' The upper bound is 401, so the array has 402 slots, indices 0 through 401, and each starts
    ''' as Nothing.
    ''' </summary>
    Public EntryNames(401) As String
    Public IsPaused As Boolean
    Public IsEnabled As Boolean
    Public BaseImage As System.Drawing.Image
    Public OverlayImage As System.Drawing.Image
    Public ThumbnailImage As Image
    Public SelectedIndex As Integer
    ''' <summary>
    ''' Nothing in this module ties a Graphics field to a Bitmap field. Which surface each one draws
    ''' onto depends on how it is assigned.
    ''' </summary>
    Public MainGraphics As Graphics
    Public MainBitmap As Bitmap
    Public BackGraphics As Graphics
    Public BackBitmap As Bitmap
    Public LeftPosition As Integer
    Public TopPosition As Integer
    Public CellWidth As Integer
    Public CellHeight As Integer
    Public Columns As Integer
    Public UserName As String
    Public AppFolder As String
    Public ExportPath As String
    Public Title As String
    Public Caption As String
    ''' <summary>
    ''' LayoutFlags is a structure, so Nothing here sets every Show flag to False rather than leaving a
    ''' null reference. This field is never Nothing when read.
    ''' </summary>
    Public ScreenLayout As LayoutFlags = Nothing
    ''' <summary>
    ''' Starts at -1, unlike the other Integer fields, which start at 0. Code that uses it as an
    ''' index must check for the negative value first.
    ''' </summary>
    Public SelectedPage As Integer = -1
    Public IsDirty As Boolean
    ''' <summary>
    ''' The only Boolean here that starts True. All the others start False.
    ''' </summary>
    Public IsVisible As Boolean = True
    Public IsLocked As Boolean
    ''' <summary>
    ''' Neither ImageAttributes object is created here; both are Nothing until assigned.
    ''' </summary>
    Public DimAttributes As ImageAttributes
    Public ScratchBitmap As Bitmap
    Public FadeAttributes As ImageAttributes
    Public PreviewImage As Image
    Public HighlightImage As Image
    Public ShadowImage As Image
    Public IconImage As Image
    Public CursorBitmap As Bitmap
    Public GlowBitmap As Bitmap
    Public TileBitmap As Bitmap
    Public BorderBitmap As Bitmap
    Public MaskBitmap As Bitmap
    Public ShadowBitmap As Bitmap
    Public HighlightBitmap As Bitmap
    Public FrameBitmap As Bitmap
    Public SpriteBitmap As Bitmap
    ''' <summary>
    ''' Each font is created once, when the module is first used, and shared by every caller. The
    ''' size is in points, the Font constructor's default unit. Disposing one would break every
    ''' later draw that uses it.
    ''' </summary>
    Public Text10Font As New Font("Tahoma", 10, FontStyle.Regular)
    Public Text12Font As New Font("Tahoma", 12, FontStyle.Regular)
    Public Text14Font As New Font("Tahoma", 14, FontStyle.Regular)
    Public Text16Font As New Font("Tahoma", 16, FontStyle.Regular)
    Public Text18Font As New Font("Tahoma", 18, FontStyle.Regular)
    Public Text20Font As New Font("Tahoma", 20, FontStyle.Regular)
    Public Text22Font As New Font("Tahoma", 22, FontStyle.Regular)
    Public Text24Font As New Font("Tahoma", 24, FontStyle.Regular)
    Public BoldText8Font As New Font("Tahoma", 8, FontStyle.Bold)
    Public BoldText9Font As New Font("Tahoma", 9, FontStyle.Bold)
    Public BoldText10Font As New Font("Tahoma", 10, FontStyle.Bold)
    Public BoldText12Font As New Font("Tahoma", 12, FontStyle.Bold)
    Public BoldText14Font As New Font("Tahoma", 14, FontStyle.Bold)
    Public BoldText16Font As New Font("Tahoma", 16, FontStyle.Bold)
    Public BoldText20Font As New Font("Tahoma", 20, FontStyle.Bold)
    ''' <summary>
    ''' The two styles are combined with a bitwise Or, so the font is both bold and italic.
    ''' </summary>
    Public BoldItalicText12Font As New Font("Tahoma", 12, FontStyle.Bold Or FontStyle.Italic)
    Public StatusNote As String
    ''' <summary>
    ''' Like the sound fields below, these start as Nothing and hold no object until assigned.
    ''' </summary>
    Public LeftSpeaker As hssNET.Speaker
    Public RightSpeaker As hssNET.Speaker
    ''' <summary>
    ''' A value-type field of the module. Writing PointValues.BeginnerTime changes the module's
    ''' copy, but reading PointValues into a local and editing the local leaves the module's copy as
    ''' it was.
    ''' </summary>
    Public PointValues As PointValueSet
    ''' <summary>
    ''' Six Doubles, all 0 until assigned.
    ''' </summary>
    Public Structure PointValueSet
        Public BeginnerTime As Double
        Public IntermediateTime As Double
        Public AdvancedTime As Double
        Public ExpertTime As Double
        Public MasterTime As Double
        Public GrandMasterTime As Double
    End Structure
    ''' <summary>
    ''' Starts False, like every Boolean in the module except IsVisible.
    ''' </summary>
    Public IsSoundOn As Boolean
    Public AudioChannel As hssNET.Channel
    Public ClickSound As hssNET.Sound
    Public HoverSound As hssNET.Sound
    Public AnswerSound As hssNET.Sound
    Public ErrorSound As hssNET.Sound
    Public SuccessSound As hssNET.Sound
    Public StartSound As hssNET.Sound
    Public StopSound As hssNET.Sound
    Public JumpSound As hssNET.Sound
    Public HitSound As hssNET.Sound
    Public CoinSound As hssNET.Sound
    Public DoorSound As hssNET.Sound
    Public AlarmSound As hssNET.Sound
    Public WinSound As hssNET.Sound
    Public LoseSound As hssNET.Sound
    Public BackgroundSound As hssNET.Sound
    Public AmbientSound As hssNET.Sound
    Public ThemeSound As hssNET.Sound
    Public MenuSound As hssNET.Sound
    Public PauseSound As hssNET.Sound
    Public ReloadSound As hssNET.Sound
    Public ShootSound As hssNET.Sound
    Public ExplosionSound As hssNET.Sound
    Public TimerSound As hssNET.Sound
    ''' <summary>
    ''' All arrays start as Nothing. Copying a GameSettings copies the array references, so a write to
    ''' Texts or IsOccupied through the copy shows up in the original. Only a ReDim on the copy
    ''' detaches it.
    ''' </summary>
    Public Structure GameSettings
        ''' <summary>
        ''' After SizeGameSettings runs, each array has six elements, indices 0 to 5. Integers start
        ''' at 0, Strings at Nothing and Booleans at False. Before it runs, any index raises a
        ''' NullReferenceException.
        ''' </summary>
        Public MaxNumber() As Integer
        Public MinNumber() As Integer
        Public QuizLength() As Integer
        Public TargetNumber() As Integer
        Public MathSentence() As String
        Public QuizString() As String
        Public Answer() As String
        Public CustomQuestion() As Boolean
    End Structure
    Public FirstGame As GameSettings
    Public SecondGame As GameSettings
    Public ThirdGame As GameSettings
    Public FourthGame As GameSettings
    Public FifthGame As GameSettings
    Public SixthGame As GameSettings
    Public SeventhGame As GameSettings
    Public EighthGame As GameSettings
    Public NinthGame As GameSettings
    Public TenthGame As GameSettings
    Public EleventhGame As GameSettings
    Public TwelfthGame As GameSettings
    Public ThirteenthGame As GameSettings
    Public FourteenthGame As GameSettings
    Public FifteenthGame As GameSettings
    Public SixteenthGame As GameSettings
    Public SeventeenthGame As GameSettings
    Public EighteenthGame As GameSettings
    Public NineteenthGame As GameSettings
    Public TwentiethGame As GameSettings
    Public RoundState As RoundData
    ''' <summary>
    ''' This is a large value type. Each assignment or ByVal pass copies every field, and a change
    ''' made on a copy leaves RoundState unchanged.
    ''' </summary>
    Public Structure RoundData
        ''' <summary>
        ''' Every field starts at its default (0, False or Nothing). The values only change through
        ''' assignments to RoundState's own fields.
        ''' </summary>
        Public SourceX As Integer
        Public SourceY As Integer
        Public ScaleX As Double
        Public BlocksScore As Integer
        Public BlocksTarget As Integer
        Public Depth As Integer
        Public ScaleY As Double
        Public TrackScore As Integer
        Public TrackTarget As Integer
        Public LeftMargin As Integer
        Public TopMargin As Integer
        Public RightMargin As Integer
        Public BottomMargin As Integer
        Public Opacity As Double
        Public ZOrder As Integer
        Public Frames As Integer
        Public FrameRate As Integer
        Public SecondsTaken As Double
        Public Delay As Integer
        Public Repeat As Integer
        Public Loops As Integer
        Public Elasticity As Double
        Public Mass As Integer
        Public Health As Integer
        Public Ammo As Integer
        Public Shield As Integer
        Public Angle As Double
        Public Completed As Boolean
        Public Level As Integer
        Public Rate As Double
        Public Experience As Integer
        Public Score As Integer
        Public HighScore As Integer
        Public Volume As Double
        Public Lifetime As Integer
        Public Priority As Integer
        Public CorrectCount As Integer
        Public Weight As Double
        Public Tier As Integer
        Public Friction As Double
        Public Combo As Integer
        Public Damage As Double
        Public Armor As Integer
        Public Range As Integer
        Public Cooldown As Integer
        Public Cost As Integer
        Public Reward As Integer
        Public Bonus As Integer
        Public Multiplier As Double
        Public Penalty As Integer
        Public Threshold As Integer
        Public QuestionCount As Integer
        Public Slot As Integer
        Public Chance As Double
        Public Stock As Integer
        Public Capacity As Integer
        Public Durability As Integer
        Public Elevation As Double
        Public Sequence As Integer
        ''' <summary>
        ''' Step is a Visual Basic keyword, so the brackets are needed to use it as a field name.
        ''' Code refers to it as RoundState.Step.
        ''' </summary>
        Public [Step] As Integer
        Public Stage As Integer
        Public Progress As Double
        Public Round As Integer
        Public Turn As Integer
        Public Pitch As Double
        Public Column As Integer
        Public Row As Integer
        Public Page As Integer
        Public Temperature As Double
        Public Width As Integer
        Public Height As Integer
        Public GameName As String
        Public Aborted As Boolean
        Public IsTestMode As Boolean
        Public IsAnimating As Boolean
        Public FinalLevelCompleted As Boolean
        Public NewlyCompleted As Boolean
        Public CurrentActivity As String
        Public Tooltip As String
        Public NewRecord As Boolean
    End Structure
    Public CurrentPosition As PositionInfo
    Public Structure PositionInfo
        Public X As Integer
        Public IsFixed As Boolean
        Public Y As Integer
        Public Index As Integer
        Public IsActive As Boolean
    End Structure
    Public MessageState As MessageInfo
    Public Structure MessageInfo
        Public Status As String
        Public IsChecked As Boolean
        Public IsHovered As Boolean
    End Structure
    Public ButtonUpImage As System.Drawing.Image
    Public ButtonDownImage As System.Drawing.Image
    Public ButtonHoverImage As System.Drawing.Image
    Public LogoImage As System.Drawing.Image
    Public BackdropImage As System.Drawing.Image
    Public CardImage As System.Drawing.Image
    Public BannerImage As System.Drawing.Image
    Public TitleImage As System.Drawing.Image
    Public CloseImage As System.Drawing.Image
    Public MinimizeImage As System.Drawing.Image
    Public HelpImage As System.Drawing.Image
    Public ButtonSize As System.Drawing.SizeF
    Public CardSize As System.Drawing.SizeF
    Public BannerSize As System.Drawing.SizeF
    Public TitleSize As System.Drawing.SizeF
    Public ShadowOffset As System.Drawing.SizeF
    Public MarginSize As System.Drawing.SizeF
    Public PageSize As System.Drawing.SizeF
    ''' <summary>
    ''' Multiply a degree value by this to get radians for Math.Sin or Math.Cos. For example, 90 ×
    ''' π/180 = π/2, about 1.5708. The value is computed when the code is compiled.
    ''' </summary>
    Public Const RadiansPerDegree As Double = Math.PI / 180
    ''' <summary>
    ''' These brushes and pens belong to this module for the life of the program. Callers draw
    ''' with them but must not dispose them or change their Color, because every screen would see
    ''' the change. RedBrush and AlertBrush have the same color but are separate objects.
    ''' </summary>
    Public AccentBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(59, 65, 240))
    ''' <summary>
    ''' Each brush and pen is created once, when the module is first used.
    ''' </summary>
    Public HighlightBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(81, 5, 255))
    Public WhiteBrush As New System.Drawing.SolidBrush(System.Drawing.Color.White)
    Public WhitePen As New System.Drawing.Pen(System.Drawing.Color.White)
    Public RedPen As New System.Drawing.Pen(System.Drawing.Color.Red)
    Public BlackBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Public RedBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(225, 0, 0))
    Public GoldBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 206, 0))
    Public AlertBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(225, 0, 0))
    ''' <summary>
    ''' A value-type field. Writes through ProgramOptions.Field change it in place, while edits made
    ''' to a copied local do not.
    ''' </summary>
    Public ProgramOptions As OptionsInfo
    ''' <summary>
    ''' Three of the switches are stored as Strings rather than Booleans, so code must compare them
    ''' as text. All of them start as Nothing.
    ''' </summary>
    Public Structure OptionsInfo
        Public SoundsEnabled As String
        Public PianoEnabled As String
        Public IsRequired As Boolean
        Public QuitRequested As String
        Public Category As String
    End Structure
    ''' <summary>
    ''' The upper bound is 10, so there are 11 records: pupils 1 to 10 and index 0. Each record's
    ''' arrays start as Nothing and must be sized before any element is read or written.
    ''' </summary>
    Public PupilRecords(10) As PupilRecord
    ''' <summary>
    ''' Copying a record copies its strings and flags but shares its arrays. Editing a local copy of
    ''' PupilRecords(i) changes the array contents seen through the record, but not its Caption.
    ''' </summary>
    Public Structure PupilRecord
        ''' <summary>
        ''' The only plain String in the record that is not part of an exercise or counter group.
        ''' NewSizedRecord leaves it as Nothing.
        ''' </summary>
        Public Caption As String
        ''' <summary>
        ''' Each exercise has the same seven arrays. Once sized by NewSizedRecord, each holds
        ''' indices 0 to 5. The score, goal and grade arrays hold Strings, so a numeric comparison
        ''' needs a conversion first.
        ''' </summary>
        Public Exercise01Unlocked() As Boolean
        Public Exercise01Completed() As Boolean
        Public Exercise01Score1() As String
        Public Exercise01Score2() As String
        Public Exercise01Score3() As String
        Public Exercise01Goal() As String
        Public Exercise01Grade() As String
        Public Exercise02Unlocked() As Boolean
        Public Exercise02Completed() As Boolean
        Public Exercise02Score1() As String
        Public Exercise02Score2() As String
        Public Exercise02Score3() As String
        Public Exercise02Goal() As String
        Public Exercise02Grade() As String
        Public Exercise03Unlocked() As Boolean
        Public Exercise03Completed() As Boolean
        Public Exercise03Score1() As String
        Public Exercise03Score2() As String
        Public Exercise03Score3() As String
        Public Exercise03Goal() As String
        Public Exercise03Grade() As String
        Public Exercise04Unlocked() As Boolean
        Public Exercise04Completed() As Boolean
        Public Exercise04Score1() As String
        Public Exercise04Score2() As String
        Public Exercise04Score3() As String
        Public Exercise04Goal() As String
        Public Exercise04Grade() As String
        Public Exercise05Unlocked() As Boolean
        Public Exercise05Completed() As Boolean
        Public Exercise05Score1() As String
        Public Exercise05Score2() As String
        Public Exercise05Score3() As String
        Public Exercise05Goal() As String
        Public Exercise05Grade() As String
        Public Exercise06Unlocked() As Boolean
        Public Exercise06Completed() As Boolean
        Public Exercise06Score1() As String
        Public Exercise06Score2() As String
        Public Exercise06Score3() As String
        Public Exercise06Goal() As String
        Public Exercise06Grade() As String
        Public Exercise07Unlocked() As Boolean
        Public Exercise07Completed() As Boolean
        Public Exercise07Score1() As String
        Public Exercise07Score2() As String
        Public Exercise07Score3() As String
        Public Exercise07Goal() As String
        Public Exercise07Grade() As String
        Public Exercise08Unlocked() As Boolean
        Public Exercise08Completed() As Boolean
        Public Exercise08Score1() As String
        Public Exercise08Score2() As String
        Public Exercise08Score3() As String
        Public Exercise08Goal() As String
        Public Exercise08Grade() As String
        Public Exercise09Unlocked() As Boolean
        Public Exercise09Completed() As Boolean
        Public Exercise09Score1() As String
        Public Exercise09Score2() As String
        Public Exercise09Score3() As String
        Public Exercise09Goal() As String
        Public Exercise09Grade() As String
        Public Exercise10Unlocked() As Boolean
        Public Exercise10Completed() As Boolean
        Public Exercise10Score1() As String
        Public Exercise10Score2() As String
        Public Exercise10Score3() As String
        Public Exercise10Goal() As String
        Public Exercise10Grade() As String
        Public Exercise11Unlocked() As Boolean
        Public Exercise11Completed() As Boolean
        Public Exercise11Score1() As String
        Public Exercise11Score2() As String
        Public Exercise11Score3() As String
        Public Exercise11Goal() As String
        Public Exercise11Grade() As String
        Public Exercise12Unlocked() As Boolean
        Public Exercise12Completed() As Boolean
        Public Exercise12Score1() As String
        Public Exercise12Score2() As String
        Public Exercise12Score3() As String
        Public Exercise12Goal() As String
        Public Exercise12Grade() As String
        Public Exercise13Unlocked() As Boolean
        Public Exercise13Completed() As Boolean
        Public Exercise13Score1() As String
        Public Exercise13Score2() As String
        Public Exercise13Score3() As String
        Public Exercise13Goal() As String
        Public Exercise13Grade() As String
        Public Exercise14Unlocked() As Boolean
        Public Exercise14Completed() As Boolean
        Public Exercise14Score1() As String
        Public Exercise14Score2() As String
        Public Exercise14Score3() As String
        Public Exercise14Goal() As String
        Public Exercise14Grade() As String
        Public Exercise15Unlocked() As Boolean
        Public Exercise15Completed() As Boolean
        Public Exercise15Score1() As String
        Public Exercise15Score2() As String
        Public Exercise15Score3() As String
        Public Exercise15Goal() As String
        Public Exercise15Grade() As String
        Public Exercise16Unlocked() As Boolean
        Public Exercise16Completed() As Boolean
        Public Exercise16Score1() As String
        Public Exercise16Score2() As String
        Public Exercise16Score3() As String
        Public Exercise16Goal() As String
        Public Exercise16Grade() As String
        Public Exercise17Unlocked() As Boolean
        Public Exercise17Completed() As Boolean
        Public Exercise17Score1() As String
        Public Exercise17Score2() As String
        Public Exercise17Score3() As String
        Public Exercise17Goal() As String
        Public Exercise17Grade() As String
        Public Exercise18Unlocked() As Boolean
        Public Exercise18Completed() As Boolean
        Public Exercise18Score1() As String
        Public Exercise18Score2() As String
        Public Exercise18Score3() As String
        Public Exercise18Goal() As String
        Public Exercise18Grade() As String
        Public Exercise19Unlocked() As Boolean
        Public Exercise19Completed() As Boolean
        Public Exercise19Score1() As String
        Public Exercise19Score2() As String
        Public Exercise19Score3() As String
        Public Exercise19Goal() As String
        Public Exercise19Grade() As String
        Public Exercise20Unlocked() As Boolean
        Public Exercise20Completed() As Boolean
        Public Exercise20Score1() As String
        Public Exercise20Score2() As String
        Public Exercise20Score3() As String
        Public Exercise20Goal() As String
        Public Exercise20Grade() As String
        ''' <summary>
        ''' Each counter is a pair of Strings, a value and a text. Both start as Nothing, and
        ''' NewSizedRecord leaves them that way because they are not arrays.
        ''' </summary>
        Public Counter1Value As String
        Public Counter1Text As String
        Public Counter2Value As String
        Public Counter2Text As String
        Public Counter3Value As String
        Public Counter3Text As String
        Public Counter4Value As String
        Public Counter4Text As String
        ''' <summary>
        ''' Four independent flags that start False. Nothing in the structure links them to the
        ''' counters.
        ''' </summary>
        Public Bonus1Earned As Boolean
        Public Bonus2Earned As Boolean
        Public Bonus3Earned As Boolean
        Public Bonus4Earned As Boolean
        ''' <summary>
        ''' For the time bonus: each of twelve games' levels completed at the top mark, the mark of the
        ''' others, and the time taken.
        ''' </summary>
        Public ambwwfhJf3() As Boolean
        Public euVwI0g3vB() As Integer
        Public lUTwpsiCq6() As Double
        Public DMX3icif26() As Boolean
        Public hu() As Integer
        Public b7A3dVts3u() As Double
        Public ftNKyDPL04() As Boolean
        Public X0lKhZ8IHi() As Integer
        Public FclKEsMXOK() As Double
        Public nZ53MR9ToG() As Boolean
        Public vGkw0BH5tr() As Integer
        Public ESAwe313ui() As Double
        Public RLOwnZKN5f() As Boolean
        Public OaFwkvYQMM() As Integer
        Public hw() As Double
        Public eKow8BSl9B() As Boolean
        Public SUPw6A9vLH() As Integer
        Public s5rwS1K4pH() As Double
        Public ia() As Boolean
        Public XBiw27175H() As Integer
        Public Af3wDwH7wl() As Double
        Public Ap4wL0aQhy() As Boolean
        Public mkYwoJh7Wv() As Integer
        Public k4JwYHx0ft() As Double
        Public pj3wCciHLM() As Boolean
        Public uB7wv8Br8P() As Integer
        Public QwvwOakcbC() As Double
        Public TU4wFQVL3P() As Boolean
        Public jupKe3FcQQ() As Integer
        Public KmawzosRRR() As Double
        Public mGAKcKlox7() As Boolean
        Public rYvKS6jDIE() As Integer
        Public ie() As Double
        Public FZnKqAaBxd() As Boolean
        Public CdlKOtvjAL() As Integer
        Public GfJKUxqapo() As Double
    End Structure
    ''' <summary>
    ''' The flags are independent Booleans. Setting one leaves the others as they were, so switching
    ''' from one screen layout to another has to set the old flag and the new one.
    ''' </summary>
    Public Structure LayoutFlags
        Public ShowHeader As Boolean
        Public ShowFooter As Boolean
        Public ShowBorder As Boolean
        Public ShowGrid As Boolean
        Public ShowShadow As Boolean
        ''' <summary>
        ''' The screen layout, set from the main window's size: large (480 pixels), small (240 pixels),
        ''' and, within small, the detailed variant with the taller rows.
        ''' </summary>
        Public LargeScreen As Boolean
        Public SmallScreen As Boolean
        Public SmallScreenDetailed As Boolean
        ''' <summary>
        ''' The letter keypad's labels at a quarter of the key instead of half; nothing sets it.
        ''' </summary>
        Public SmallLetters As Boolean
    End Structure
    ''' <summary>
    ''' Starts at 0. If it indexes PupilRecords, it must stay within that array's bounds of 0 to 10.
    ''' </summary>
    Public CurrentPupil As Integer
    ''' <summary>
    ''' Pairs with RadiansPerDegree. For example, an AngleDegrees of 180 times RadiansPerDegree
    ''' gives π.
    ''' </summary>
    Public AngleDegrees As Double
    Public CurrentScale As ScaleValue
    ''' <summary>
    ''' Wraps a single Double, which starts at 0. Because it is a structure, CurrentScale.Value can
    ''' be written in place on the module field.
    ''' </summary>
    Public Structure ScaleValue
        Public Value As Double
    End Structure
    ''' <summary>
    ''' A record of the given structure type whose array fields each hold the levels 0 to 5.
    ''' </summary>
    Public Function NewSizedRecord(ByVal recordType As Type) As Object
        ' The new instance is kept boxed as a ValueType, so the SetValue calls below change this
        ' one object. If it were unboxed into a structure variable first, each SetValue would
        ' change a temporary copy and the arrays would be lost. A type that is not a structure
        ' fails this cast.
        Dim record As ValueType = CType(Activator.CreateInstance(recordType), ValueType)
        ' GetFields returns only public fields. A private array field in the structure would stay
        ' Nothing.
        For Each field As System.Reflection.FieldInfo In recordType.GetFields()
            ' Array.CreateInstance builds a one-dimensional array of six elements, indices 0 to 5,
            ' with the field's own element type. For GameSettings, MaxNumber becomes six Integer
            ' zeros, MathSentence six Nothing strings and CustomQuestion six False values. Fields
            ' that are not arrays are left at their defaults.
            If field.FieldType.IsArray Then field.SetValue(record, Array.CreateInstance(field.FieldType.GetElementType(), 6))
        Next
        ' The result is still boxed. The caller unboxes it either by casting to the structure type
        ' or by passing it to FieldInfo.SetValue.
        Return record
    End Function

    ''' <summary>
    ''' Gives the twenty games' settings their arrays.
    ''' </summary>
    Public Sub SizeGameSettings()
        ' Reflection over the module's public fields finds FirstGame through TwentiethGame by
        ' their exact type. A new GameSettings field added to the module is picked up without any
        ' change here.
        For Each field As System.Reflection.FieldInfo In GetType(AppState).GetFields()
            ' The Nothing target means each field is written as a shared field. Every call to
            ' NewSizedRecord builds fresh arrays, so no two games share an array. Calling this
            ' method again replaces every game's arrays and discards the values they held.
            If field.FieldType Is GetType(GameSettings) Then field.SetValue(Nothing, NewSizedRecord(GetType(GameSettings)))
        Next
    End Sub
End Module
End Namespace
