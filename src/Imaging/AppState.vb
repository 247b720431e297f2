Imports System.Drawing.Imaging

Namespace Imaging
''' <summary>
''' Every member of a module is Shared, so there is one copy for the whole process and no locking.
''' Every screen sees another screen's change at once.
''' </summary>
Module AppState
    Public IsReady As Boolean
    ''' <summary>
    ''' Starts at 0, so any value multiplied by it becomes zero until it is set.
    ''' </summary>
    Public ScaleFactor As Double
    Public OffsetX As Double
    Public FrameIndex As Integer
    Public StatusText As String
    ''' <summary>
    ''' Visual Basic array bounds give the last index, not the length, so this holds 402 entries,
    ''' indexes 0 to 401.
    ''' </summary>
    Public EntryNames(401) As String
    Public IsPaused As Boolean
    Public IsEnabled As Boolean
    Public BaseImage As System.Drawing.Image
    Public OverlayImage As System.Drawing.Image
    Public ThumbnailImage As Image
    Public SelectedIndex As Integer
    ''' <summary>
    ''' Graphics and Bitmap hold unmanaged GDI+ handles and must be used from one thread at a time.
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
    Public FilePath As String
    Public ExportPath As String
    Public Title As String
    Public Caption As String
    ''' <summary>
    ''' FlagSet is a structure, so Nothing here sets every Show flag to False rather than leaving a
    ''' null reference. This field is never Nothing when read.
    ''' </summary>
    Public ActiveFlags As FlagSet = Nothing
    ''' <summary>
    ''' Starts at -1, which no zero-based array accepts, so indexing with it before a page is chosen
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Public SelectedPage As Integer = -1
    Public IsDirty As Boolean
    ''' <summary>
    ''' This is the only flag here that starts True. The other Boolean fields start False.
    ''' </summary>
    Public IsVisible As Boolean = True
    Public IsLocked As Boolean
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
    ''' These fonts are created once, when the module is first used, and every screen shares them.
    ''' Disposing one makes later drawing with it fail everywhere. If Tahoma is not installed, the
    ''' Font constructor substitutes another family instead of throwing.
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
    Public BoldItalicText12Font As New Font("Tahoma", 12, FontStyle.Bold Or FontStyle.Italic)
    Public StatusNote As String
    ''' <summary>
    ''' Both start as Nothing. Calling a member on either before assignment throws
    ''' NullReferenceException.
    ''' </summary>
    Public LeftSpeaker As hssNET.Speaker
    Public RightSpeaker As hssNET.Speaker
    Public CellBounds As MarginBounds
    Public Structure MarginBounds
        Public Left As Double
        Public Top As Double
        Public Right As Double
        Public Bottom As Double
        Public Padding As Double
        Public Spacing As Double
    End Structure
    Public IsSoundOn As Boolean
    Public AudioChannel As hssNET.Channel
    ''' <summary>
    ''' Each sound is Nothing until it is assigned, so playing one that was never loaded throws
    ''' NullReferenceException.
    ''' </summary>
    Public ClickSound As hssNET.Sound
    Public HoverSound As hssNET.Sound
    Public SelectSound As hssNET.Sound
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
    ''' All arrays start as Nothing. Copying a TextGrid copies the array references, so a write to
    ''' Texts or IsOccupied through the copy shows up in the original. Only a ReDim on the copy
    ''' detaches it.
    ''' </summary>
    Public Structure TextGrid
        Public RowIndexes() As Integer
        Public ColumnIndexes() As Integer
        Public WidthValues() As Integer
        Public HeightValues() As Integer
        Public Texts() As String
        Public Tags() As String
        Public CellHints() As String
        Public IsOccupied() As Boolean
    End Structure
    Public FirstGrid As TextGrid
    Public SecondGrid As TextGrid
    Public ThirdGrid As TextGrid
    Public FourthGrid As TextGrid
    Public FifthGrid As TextGrid
    Public SixthGrid As TextGrid
    Public SeventhGrid As TextGrid
    Public EighthGrid As TextGrid
    Public NinthGrid As TextGrid
    Public TenthGrid As TextGrid
    Public EleventhGrid As TextGrid
    Public TwelfthGrid As TextGrid
    Public ThirteenthGrid As TextGrid
    Public FourteenthGrid As TextGrid
    Public FifteenthGrid As TextGrid
    Public SixteenthGrid As TextGrid
    Public SeventeenthGrid As TextGrid
    Public EighteenthGrid As TextGrid
    Public NineteenthGrid As TextGrid
    Public TwentiethGrid As TextGrid
    Public LayoutInfo As LayoutData
    ''' <summary>
    ''' This is a large value type. Each assignment or ByVal pass copies every field, and a change
    ''' made on a copy leaves LayoutInfo unchanged.
    ''' </summary>
    Public Structure LayoutData
        Public SourceX As Integer
        Public SourceY As Integer
        Public ScaleX As Double
        Public TargetX As Integer
        Public TargetY As Integer
        Public Depth As Integer
        Public ScaleY As Double
        Public RowSpan As Integer
        Public ColumnSpan As Integer
        Public LeftMargin As Integer
        Public TopMargin As Integer
        Public RightMargin As Integer
        Public BottomMargin As Integer
        Public Opacity As Double
        Public ZOrder As Integer
        Public Frames As Integer
        Public FrameRate As Integer
        Public Speed As Double
        Public Delay As Integer
        Public Repeat As Integer
        Public Loops As Integer
        Public Elasticity As Double
        Public Mass As Integer
        Public Health As Integer
        Public Ammo As Integer
        Public Shield As Integer
        Public Angle As Double
        Public IsFlipped As Boolean
        Public Level As Integer
        Public Rate As Double
        Public Experience As Integer
        Public Score As Integer
        Public HighScore As Integer
        Public Volume As Double
        Public Lifetime As Integer
        Public Priority As Integer
        Public Count As Integer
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
        Public Quota As Integer
        Public Slot As Integer
        Public Chance As Double
        Public Stock As Integer
        Public Capacity As Integer
        Public Durability As Integer
        Public Elevation As Double
        Public Sequence As Integer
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
        Public Message As String
        Public IsHidden As Boolean
        Public IsSelected As Boolean
        Public IsAnimating As Boolean
        Public IsSolid As Boolean
        Public IsTransparent As Boolean
        Public Text As String
        Public Tooltip As String
    End Structure
    ''' <summary>
    ''' A field of a module-level structure can be set in place, as in CurrentPosition.X = 5. A copy
    ''' held in a local variable updates only the copy.
    ''' </summary>
    Public CurrentPosition As PositionInfo
    Public Structure PositionInfo
        Public X As Integer
        Public IsFixed As Boolean
        Public Y As Integer
        Public Index As Integer
        Public IsActive As Boolean
    End Structure
    Public CurrentItem As ItemState
    Public Structure ItemState
        Public Label As String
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
    ''' Rounded from pi/180 (0.0174533...), so converted angles come out slightly small: 90 degrees
    ''' gives 1.5705 instead of 1.5708 radians, and 360 gives 6.282 instead of 6.2832. The gap grows
    ''' in step with the angle.
    ''' </summary>
    Public Const RadiansPerDegree As Double = 0.01745
    ''' <summary>
    ''' These brushes and the pen belong to this module for the life of the program. Callers draw
    ''' with them but must not dispose them or change their Color, because every screen would see
    ''' the change. RedBrush and AlertBrush have the same color but are separate objects.
    ''' </summary>
    Public AccentBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(59, 65, 240))
    Public HighlightBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(81, 5, 255))
    Public WhiteBrush As New System.Drawing.SolidBrush(System.Drawing.Color.White)
    Public WhitePen As New System.Drawing.Pen(System.Drawing.Color.White)
    Public BlackBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Public RedBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(225, 0, 0))
    Public GoldBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 206, 0))
    Public AlertBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(225, 0, 0))
    Public CurrentRecord As RecordInfo
    Public Structure RecordInfo
        Public FileName As String
        Public DisplayName As String
        Public IsRequired As Boolean
        Public Description As String
        Public Category As String
    End Structure
    ''' <summary>
    ''' The upper bound is 10, so there are 11 tables, indexes 0 to 10. Each table's arrays start as
    ''' Nothing and must be sized before any element is read or written.
    ''' </summary>
    Public LanguageTables(10) As LanguageTable
    ''' <summary>
    ''' Copying a table copies its strings and flags but shares its arrays. Editing a local copy of
    ''' LanguageTables(i) changes the array contents seen through the table, but not fields such as
    ''' IsLoaded or Caption.
    ''' </summary>
    Public Structure LanguageTable
        Public Caption As String
        Public VisibleFlags() As Boolean
        Public EnabledFlags() As Boolean
        Public Labels() As String
        Public Tooltips() As String
        Public Keys() As String
        Public Values() As String
        Public SelectedFlags() As Boolean
        Public LockedFlags() As Boolean
        Public Titles() As String
        Public Hints() As String
        Public Prompts() As String
        Public Messages() As String
        Public ReadOnlyFlags() As Boolean
        Public HiddenFlags() As Boolean
        Public Notes() As String
        Public Remarks() As String
        Public Errors() As String
        Public Warnings() As String
        Public CheckedFlags() As Boolean
        Public DefaultFlags() As Boolean
        Public Headers() As String
        Public Footers() As String
        Public Subtitles() As String
        Public Names() As String
        Public ExpandedFlags() As Boolean
        Public FocusFlags() As Boolean
        Public Aliases() As String
        Public Formats() As String
        Public Units() As String
        Public Codes() As String
        Public RequiredFlags() As Boolean
        Public OptionalFlags() As Boolean
        Public Paths() As String
        Public Sources() As String
        Public Targets() As String
        Public Outputs() As String
        Public ExportFlags() As Boolean
        Public ImportFlags() As Boolean
        Public Identifiers() As String
        Public Categories() As String
        Public Groups() As String
        Public Sections() As String
        Public CollapsedFlags() As Boolean
        Public PinnedFlags() As Boolean
        Public Prefixes() As String
        Public Suffixes() As String
        Public Tokens() As String
        Public Signatures() As String
        Public SortFlags() As Boolean
        Public FilterFlags() As Boolean
        Public Phrases() As String
        Public Words() As String
        Public Lines() As String
        Public Rows() As String
        Public AnimatedFlags() As Boolean
        Public LoopFlags() As Boolean
        Public Cues() As String
        Public Scripts() As String
        Public Dialogs() As String
        Public Replies() As String
        Public ChoiceFlags() As Boolean
        Public SkipFlags() As Boolean
        Public Triggers() As String
        Public Conditions() As String
        Public Effects() As String
        Public Notices() As String
        Public VisitedFlags() As Boolean
        Public CompletedFlags() As Boolean
        Public Rewards() As String
        Public Costs() As String
        Public Stats() As String
        Public Modifiers() As String
        Public StackableFlags() As Boolean
        Public EquippedFlags() As Boolean
        Public Equipment() As String
        Public Inventory() As String
        Public Abilities() As String
        Public Traits() As String
        Public LearnedFlags() As Boolean
        Public UnlockedFlags() As Boolean
        Public Requirements() As String
        Public Benefits() As String
        Public Drawbacks() As String
        Public Pools() As String
        Public RandomFlags() As Boolean
        Public RepeatFlags() As Boolean
        Public Spawns() As String
        Public Layers() As String
        Public Zones() As String
        Public Regions() As String
        Public TransparentFlags() As Boolean
        Public SolidFlags() As Boolean
        Public Anchors() As String
        Public Offsets() As String
        Public Scales() As String
        Public Colors() As String
        Public GlowFlags() As Boolean
        Public ShadowFlags() As Boolean
        Public Fonts() As String
        Public Sizes() As String
        Public Alignments() As String
        Public Margins() As String
        Public WrapFlags() As Boolean
        Public BoldFlags() As Boolean
        Public Placeholders() As String
        Public Defaults() As String
        Public Maximums() As String
        Public Minimums() As String
        Public MultiFlags() As Boolean
        Public ReadyFlags() As Boolean
        Public Timers() As String
        Public Delays() As String
        Public Durations() As String
        Public Cooldowns() As String
        Public ExpiredFlags() As Boolean
        Public PausedFlags() As Boolean
        Public Keywords() As String
        Public Glossary() As String
        Public Citations() As String
        Public References() As String
        Public PrimaryName As String
        Public SecondaryName As String
        Public Nickname As String
        Public Subject As String
        Public Body As String
        Public Signature As String
        Public Greeting As String
        Public Farewell As String
        Public IsLoaded As Boolean
        Public IsCached As Boolean
        Public IsDefault As Boolean
        Public IsEmpty As Boolean
    End Structure
    Public Structure FlagSet
        Public ShowHeader As Boolean
        Public ShowFooter As Boolean
        Public ShowBorder As Boolean
        Public ShowGrid As Boolean
        Public ShowShadow As Boolean
    End Structure
    Public RowCount As Integer
    Public AngleDegrees As Double
    Public CurrentScale As ScaleValue
    ''' <summary>
    ''' Value defaults to 0, like any Double field, until it is assigned.
    ''' </summary>
    Public Structure ScaleValue
        Public Value As Double
    End Structure
End Module
End Namespace
