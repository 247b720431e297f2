' Paints four pages of a scrolling menu onto a shared Graphics surface, with five rows per page.
' Each page method first picks a start y, a row step, a title x, a font and a shadow flag from the
' AppState screen-layout flags, then draws a corner image. For each row it passes one decoded key
' to ResolveLevel, DrawGauge and DrawMenuIcon, and draws a second decoded string as the row's
' title. _graphics, _textBrush and _shadowBrush must be set before any page method runs.
' _scrollOffset moves only the titles up the page.
Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    ''' <summary>
    ''' Row top in the LargeScreen layout. The other skins use their own literal starting values.
    ''' </summary>
    Private Const CellSize As Integer = 40
    ''' <summary>
    ''' Vertical scroll amount in pixels. All four page methods subtract it from each title's y and
    ''' its shadow's y. The gauge and icon calls here never receive it.
    ''' </summary>
    Private _scrollOffset As Integer
    ''' <summary>
    ''' Surface that every DrawImage and DrawString in the page methods paints on, so it must refer
    ''' to a live Graphics before any of them is called.
    ''' </summary>
    Private _graphics As System.Drawing.Graphics
    ''' <summary>
    ''' Fill for the row titles in every layout. It is painted after the shadow pass so the title
    ''' sits on top.
    ''' </summary>
    Private _textBrush As SolidBrush
    ''' <summary>
    ''' Brush for the title shadow. It is drawn only when IsSelected is set, which happens only in
    ''' the compact SmallScreen layout.
    ''' </summary>
    Private _shadowBrush As SolidBrush
#End Region

#Region "Menu pages"
    ''' <summary>
    ''' Draws the first menu page's five rows. Unlike pages two to four, its compact SmallScreen
    ''' rows start at 8 and step 37 instead of 10 and 36.
    ''' </summary>
    Private Sub DrawMenuPageOne()
        Dim menuFont As Font
        Dim IsSelected As Boolean
        ' CapY is the running row top, tHeight the step between rows and tWidth the title's x. If
        ' neither LargeScreen nor SmallScreen is set, no branch runs and CapY and tHeight stay 0,
        ' so every row lands at y 0.
        Dim CapY As Integer
        Dim tHeight As Integer
        Dim tWidth As Integer

        ' LargeScreen is tested before SmallScreen, so it wins when both are set. Its rows start
        ' at CellSize (40) and step 106, so row tops are 40, 146, 252, 358 and 464.
        If Imaging.AppState.ScreenLayout.LargeScreen Then
            CapY = CellSize
            tHeight = 106
            tWidth = 44
            menuFont = Imaging.AppState.BoldText10Font
            IsSelected = False
        ElseIf Imaging.AppState.ScreenLayout.SmallScreen Then
            ' The SmallScreenDetailed layout is half the LargeScreen one (start 20, step 53, text at x 22), with
            ' the same 10 pt font and no shadow.
            If Imaging.AppState.ScreenLayout.SmallScreenDetailed Then
                ' Row tops in this layout are 20, 73, 126, 179 and 232.
                CapY = 20
                tHeight = 53
                tWidth = 22
                menuFont = Imaging.AppState.BoldText10Font
                IsSelected = False
            Else
                ' Compact layout: 8 pt font with a shadow. Row tops run 8, 45, 82, 119 and 156.
                CapY = 8
                tHeight = 37
                tWidth = 22
                menuFont = Imaging.AppState.BoldText8Font
                IsSelected = True
            End If
        End If

        ' The corner image is placed from the form's right edge and is not shifted by
        ' _scrollOffset. On LargeScreen, a 240-pixel-wide form puts the logo at x 205.
        If Imaging.AppState.ScreenLayout.LargeScreen Then
            _graphics.DrawImage(Imaging.AppState.LogoImage, Width - 35, 2)
        Else
            ' Both SmallScreen layouts get ButtonDownImage 27 pixels in from the right edge
            ' instead.
            _graphics.DrawImage(Imaging.AppState.ButtonDownImage, Width - 27, 2)
        End If

        ' Decode runs on every call, so a row's key is decoded twice, and with a shadow its title
        ' is decoded twice as well. ResolveLevel's result goes to DrawGauge, and the same key goes
        ' to DrawMenuIcon, both at this row's CapY.
        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("TQBhAGcAaQBjAEgAYQB0AHMA"), CapY)
        ' The shadow is the same title drawn one pixel right and one pixel down in _shadowBrush.
        ' It must come before the _textBrush pass, or it would paint over the title.
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("TQBhAGcAaQBjACAASABhAHQAcwA="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        ' The title's y subtracts _scrollOffset here, while the gauge and icon get CapY as it is.
        ' For example, a LargeScreen third row (CapY 252) with _scrollOffset 100 puts the text at y
        ' 152.
        _graphics.DrawString(StringDecoder.TextCodec.Decode("TQBhAGcAaQBjACAASABhAHQAcwA="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        ' CapY is advanced only after all three draws of a row, so a row's gauge, icon and title
        ' share the same top.
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA==")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcwB0AA=="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcgAsACAASABlAGEAdgBpAGUAcwB0AA=="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("SABlAGEAdgBpAGUAcgAsACAASABlAGEAdgBpAGUAcwB0AA=="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA=")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAUwB1AG0AcwA="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAIABTAHUAbQBzAA=="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("UwBpAG0AcABsAGUAIABTAHUAbQBzAA=="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA=")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwBQAHUAegB6AGwAZQA="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwAgAFAAdQB6AHoAbABlAA=="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("UABsAGEAcwB0AGkAYwAgAFAAdQB6AHoAbABlAA=="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA=")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("UwBoAGEAcABlAE0AYQB0AGgAcwA="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("UwBoAGEAcABlACAATQBhAHQAaABzAA=="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("UwBoAGEAcABlACAATQBhAHQAaABzAA=="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight
    End Sub

    ''' <summary>
    ''' Draws the second menu page with the same row geometry, corner image and per-row sequence as
    ''' the first. It differs only in its five keys and titles and in the compact SmallScreen start
    ''' and step.
    ''' </summary>
    Private Sub DrawMenuPageTwo()
        Dim menuFont As Font
        Dim IsSelected As Boolean
        Dim CapY As Integer
        Dim tHeight As Integer
        Dim tWidth As Integer

        ' LargeScreen still takes precedence over SmallScreen, giving the same 40-based rows as
        ' page one.
        If Imaging.AppState.ScreenLayout.LargeScreen Then
            CapY = CellSize
            tHeight = 106
            tWidth = 44
            menuFont = Imaging.AppState.BoldText10Font
            IsSelected = False
        ElseIf Imaging.AppState.ScreenLayout.SmallScreen Then
            If Imaging.AppState.ScreenLayout.SmallScreenDetailed Then
                CapY = 20
                tHeight = 53
                tWidth = 22
                menuFont = Imaging.AppState.BoldText10Font
                IsSelected = False
            Else
                ' Compact layout for this page puts rows at 10, 46, 82, 118 and 154. These stay
                ' within 2 pixels of page one's 8, 45, 82, 119 and 156.
                CapY = 10
                tHeight = 36
                tWidth = 22
                menuFont = Imaging.AppState.BoldText8Font
                IsSelected = True
            End If
        End If

        If Imaging.AppState.ScreenLayout.LargeScreen Then
            _graphics.DrawImage(Imaging.AppState.LogoImage, Width - 35, 2)
        Else
            _graphics.DrawImage(Imaging.AppState.ButtonDownImage, Width - 27, 2)
        End If

        ' The gauge and icon get the unscrolled CapY, while the title is drawn at CapY minus
        ' _scrollOffset. With LargeScreen CapY 40 and an offset of 100, the title's y is -60.
        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA=")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("VABUAGEAYgBsAGUAcwA="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("SgB1AHMAdAAgAFQAaQBtAGUAcwAgAFQAYQBiAGwAZQBzAA=="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("SgB1AHMAdAAgAFQAaQBtAGUAcwAgAFQAYQBiAGwAZQBzAA=="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("QgBsAG8AYwBrAHMA"), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("QgB1AGkAbABkAGkAbgBnACAAQgBsAG8AYwBrAHMA"), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("QgB1AGkAbABkAGkAbgBnACAAQgBsAG8AYwBrAHMA"), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA=")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("QwBsAGEAcwBzAFIAZQBnAGkAcwB0AGUAcgA="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("QwBsAGEAcwBzACAAUgBlAGcAaQBzAHQAZQByAA=="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("QwBsAGEAcwBzACAAUgBlAGcAaQBzAHQAZQByAA=="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA==")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA=="), CapY)
        ' In this row the lookup key and the title are the same encoded string, so one value
        ' drives both the lookups and the visible text.
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA=="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("VAB3AGkAbgBzAA=="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA==")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("UABhAHAAZQByAFAAdQB6AHoAbABlAA=="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("UABhAHAAZQByACAAUAB1AHoAegBsAGUA"), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("UABhAHAAZQByACAAUAB1AHoAegBsAGUA"), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight
    End Sub

    ''' <summary>
    ''' Draws the third menu page. Its layout values are identical to pages two and four, so a
    ''' change to row geometry has to be made in all three, and separately in page one.
    ''' </summary>
    Private Sub DrawMenuPageThree()
        Dim menuFont As Font
        Dim IsSelected As Boolean
        Dim CapY As Integer
        Dim tHeight As Integer
        Dim tWidth As Integer

        If Imaging.AppState.ScreenLayout.LargeScreen Then
            CapY = CellSize
            tHeight = 106
            tWidth = 44
            menuFont = Imaging.AppState.BoldText10Font
            IsSelected = False
        ElseIf Imaging.AppState.ScreenLayout.SmallScreen Then
            If Imaging.AppState.ScreenLayout.SmallScreenDetailed Then
                CapY = 20
                tHeight = 53
                tWidth = 22
                menuFont = Imaging.AppState.BoldText10Font
                IsSelected = False
            Else
                ' Compact rows again start at 10 and step 36. With _scrollOffset 30, the first
                ' title lands at y -20, above the top edge, and its shadow at -19.
                CapY = 10
                tHeight = 36
                tWidth = 22
                menuFont = Imaging.AppState.BoldText8Font
                IsSelected = True
            End If
        End If

        If Imaging.AppState.ScreenLayout.LargeScreen Then
            _graphics.DrawImage(Imaging.AppState.LogoImage, Width - 35, 2)
        Else
            _graphics.DrawImage(Imaging.AppState.ButtonDownImage, Width - 27, 2)
        End If

        ' The order of these blocks fixes the on-screen order. The first block is drawn at the
        ' start y and the fifth at start plus four steps, which is 464 on LargeScreen.
        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA=")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAVAByAGkAcAA="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAIABUAHIAaQBwAA=="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAIABUAHIAaQBwAA=="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAQgB1AHMA"), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAIABCAHUAcwA="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("UwBjAGgAbwBvAGwAIABCAHUAcwA="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA"), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA"), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("UwB5AGwAbABhAGIAbABlAHMA"), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA==")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAUABhAHQAdABlAHIAbgBzAA=="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAIABQAGEAdAB0AGUAcgBuAHMA"), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("TgB1AG0AYgBlAHIAIABQAGEAdAB0AGUAcgBuAHMA"), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA=")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA="), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("VwBvAHIAZABzAHcAbwByAHQAaAA="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight
    End Sub

    ''' <summary>
    ''' Draws the fourth and last menu page in the same way as pages two and three, with its own
    ''' five keys and titles.
    ''' </summary>
    Private Sub DrawMenuPageFour()
        Dim menuFont As Font
        Dim IsSelected As Boolean
        Dim CapY As Integer
        Dim tHeight As Integer
        Dim tWidth As Integer

        If Imaging.AppState.ScreenLayout.LargeScreen Then
            CapY = CellSize
            tHeight = 106
            tWidth = 44
            menuFont = Imaging.AppState.BoldText10Font
            IsSelected = False
        ElseIf Imaging.AppState.ScreenLayout.SmallScreen Then
            If Imaging.AppState.ScreenLayout.SmallScreenDetailed Then
                CapY = 20
                tHeight = 53
                tWidth = 22
                menuFont = Imaging.AppState.BoldText10Font
                IsSelected = False
            Else
                CapY = 10
                tHeight = 36
                tWidth = 22
                menuFont = Imaging.AppState.BoldText8Font
                ' With IsSelected True, each of this page's five titles is drawn twice, once in
                ' _shadowBrush and once in _textBrush.
                IsSelected = True
            End If
        End If

        If Imaging.AppState.ScreenLayout.LargeScreen Then
            _graphics.DrawImage(Imaging.AppState.LogoImage, Width - 35, 2)
        Else
            _graphics.DrawImage(Imaging.AppState.ButtonDownImage, Width - 27, 2)
        End If

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("UgBvAG0AYQBuAEgAaQBzAHQAbwByAHkA"), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("UgBvAG0AYQBuACAASABpAHMAdABvAHIAeQA="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("UgBvAG0AYQBuACAASABpAHMAdABvAHIAeQA="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("TQB1AHMAaQBjAEwAZQBzAHMAbwBuAHMA"), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("TQB1AHMAaQBjACAATABlAHMAcwBvAG4AcwA="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("TQB1AHMAaQBjACAATABlAHMAcwBvAG4AcwA="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"), CapY)
        ' In this row and the next, the title is the same encoded string as the key.
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("SwBhAGsAdQByAG8A"), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA"), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA"), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("UwB1AEQAbwBrAHUA"), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight

        ' The last row's top is the start plus four steps: 464 on LargeScreen, 232 in
        ' SmallScreenDetailed and 154 in the compact layout.
        DrawGauge(ResolveLevel(StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA")), CapY)
        DrawMenuIcon(StringDecoder.TextCodec.Decode("TQBhAHoAZQBDAHIAYQB6AGUA"), CapY)
        If IsSelected Then _graphics.DrawString(StringDecoder.TextCodec.Decode("TQBhAHoAZQAgAEMAcgBhAHoAZQA="), menuFont, _shadowBrush, tWidth + 1, CapY - _scrollOffset + 1)
        _graphics.DrawString(StringDecoder.TextCodec.Decode("TQBhAHoAZQAgAEMAcgBhAHoAZQA="), menuFont, _textBrush, tWidth, CapY - _scrollOffset)
        CapY += tHeight
    End Sub
#End Region

End Class
End Namespace
