' Prints a budget summary onto PrintView when the current print job asks for it. For each of five
' levels it reads six weekly figures from Settings.BudgetData and weights each one by its matching
' Settings.Rates entry to get a level total. It then prints the six figures, each right-aligned
' before its icon, and a centred level line under them. Layout numbers are chosen once from the
' page setup and drive every coordinate after that. A running sum of the five level totals plus
' calculateBudgetTotal's result goes to calculateGstTotal, whose string is drawn in three offset
' layers. Settings.TextSize is shared scratch space that each measurement overwrites just before
' it is read.
Namespace BrainSchool


Partial Public Class frmBrainSchool
    Inherits Form

#Region " Printing Functions "

    ''' <summary>
    ''' Does nothing, not even a cursor change, unless m_PrintJob.PrintBudget is set. PrintView,
    ''' fntBrush, regBrush and gstBrush must be ready before the call, because every draw goes
    ''' straight to them.
    ''' </summary>
    Private Sub PrintBudgetSheet()
        If m_PrintJob.PrintBudget Then
            ' Shows the wait cursor while the figures are computed and drawn; it is set back to
            ' the default near the end, just before the closing total is printed.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim fntPrintFont As Font = modGlobal.Settings.PrintFont
            ' In the code below, RowHeight is the horizontal step between the six columns,
            ' MaxWidth is the vertical drop from a row to its level line, EndRange is the vertical
            ' step between rows, and ColSpacing is the Y position of the GST text.
            Dim StartX, StartY, RowHeight As Integer
            Dim MaxWidth As Integer
            Dim EndRange As Integer
            Dim ColSpacing As Integer
            Dim LineThickness As Integer
            Dim LevelTotal As Double
            Dim LevelStr As String

            ' Landscape is tested first, so it wins if both flags are set. If neither Landscape
            ' nor Portrait is set, every layout value stays 0: all figures and icons pile up at
            ' the origin, and all rows share the same Y.
            If modGlobal.Settings.PageSetup.Landscape Then
                ' With StartX 50 and RowHeight 72, the right edges of the six figures fall at X =
                ' 50, 122, 194, 266, 338 and 410.
                StartX = 50
                StartY = 74
                RowHeight = 72
                EndRange = 76
                LineThickness = 4
                MaxWidth = LandscapeMaxWidth
                ColSpacing = 5
            ElseIf modGlobal.Settings.PageSetup.Portrait Then
                ' A3 portrait uses half the landscape row spacing and line thickness, with
                ' MaxWidth fixed at 20 px below the row.
                If modGlobal.Settings.PageSetup.A3Size Then
                    StartX = PortraitStartX
                    StartY = 37
                    RowHeight = 36
                    EndRange = 38
                    LineThickness = 2
                    MaxWidth = 20
                    ColSpacing = 5
                Else
                    ' In non-A3 portrait, ColSpacing -1 puts the three GST layers at Y = -1, -3
                    ' and -5, right at the top edge of the page.
                    StartX = PortraitStartX
                    StartY = 28
                    RowHeight = 36
                    EndRange = 28
                    LineThickness = 2
                    MaxWidth = PortraitMaxWidth
                    ColSpacing = -1
                End If
            End If

            'cursor
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'get totals for line1
            Dim wkWages1 As Integer = CalcWeeklyWages1(modGlobal.Settings.BudgetData)
            ' Each row's six Calc functions read the same shared BudgetData. Rows differ only in
            ' which numbered set of functions they call.
            Dim wkCont1 As Integer = CalcWeeklyCont1(modGlobal.Settings.BudgetData)
            Dim wkSup1 As Integer = CalcWeeklySup1(modGlobal.Settings.BudgetData)
            Dim wkOther1 As Integer = CalcWeeklyOther1(modGlobal.Settings.BudgetData)
            Dim wkTotal1 As Integer = CalcWeeklyTotal1(modGlobal.Settings.BudgetData)
            Dim wkProfit1 As Integer = CalcWeeklyProfit1(modGlobal.Settings.BudgetData)
            ' Weighted sum for level 1. For example, 3 weekly wages at a Wages rate of 10, with
            ' every other figure 0, gives LevelTotal = 30.
            LevelTotal = wkWages1 * modGlobal.Settings.Rates.Wages + wkCont1 * modGlobal.Settings.Rates.Cont + wkSup1 * modGlobal.Settings.Rates.Supervision + wkOther1 * modGlobal.Settings.Rates.Overhead + wkTotal1 * modGlobal.Settings.Rates.Total + wkProfit1 * modGlobal.Settings.Rates.Profit
            ' TempTotal gathers all five level totals and later the budget total, so the GST line
            ' reflects everything printed on the sheet.
            Dim TempTotal As Double = 0.0
            TempTotal += LevelTotal
            Dim XPos As Integer

            'print row 1 totals
            XPos = StartX
            ' Relies on implicit Integer-to-String conversion, so the figure prints in its default
            ' numeric form.
            Dim TempStr As String = wkWages1
            ' The measured width is used to right-align the figure so it ends exactly at XPos. The
            ' icon then starts LineThickness pixels to the right of it.
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            ' Example: with XPos 50 and a text width of 18, the figure spans X 32 to 50, and in
            ' landscape the icon starts at X 54.
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + LineThickness))
            PrintView.DrawImage(GfxBudget.btnWages, XPos + LineThickness, StartY)
            ' Moves XPos to the next column's right edge; the same step repeats after each of the
            ' six figures.
            XPos += RowHeight
            TempStr = wkCont1
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + LineThickness))
            PrintView.DrawImage(GfxBudget.btnCont, XPos + LineThickness, StartY)
            XPos += RowHeight
            TempStr = wkSup1
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + LineThickness))
            PrintView.DrawImage(GfxBudget.BtnSupervision, XPos + LineThickness, StartY)
            XPos += RowHeight
            TempStr = wkOther1
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + LineThickness))
            PrintView.DrawImage(GfxBudget.btnOverhead, XPos + LineThickness, StartY)
            XPos += RowHeight
            TempStr = wkTotal1
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + LineThickness))
            PrintView.DrawImage(GfxBudget.btnTotal, XPos + LineThickness, StartY)
            XPos += RowHeight
            TempStr = wkProfit1
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + LineThickness))
            PrintView.DrawImage(GfxBudget.BtnProfit, XPos + LineThickness, StartY)
            XPos += RowHeight
            ' The decoded label is followed by LevelTotal in its default string form, so
            ' fractional rates show as decimals.
            LevelStr = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAAMQAgAD0AIAA=") & LevelTotal
            modGlobal.Settings.TextSize = PrintView.MeasureString(LevelStr, fntPrintFont)
            ' Centred horizontally: with a Width of 800 and a text width of 120, X = 340. It sits
            ' MaxWidth pixels below the row's top, under the icons.
            PrintView.DrawString(LevelStr, fntPrintFont, fntBrush, CSng((Width - modGlobal.Settings.TextSize.Width) / 2), CSng(StartY + MaxWidth))
            ' Moves to the next row. In landscape, rows start at Y = 74, 150, 226, 302 and 378.
            StartY += EndRange

            'get totals for line2
            XPos = StartX
            ' Row 2 follows the same steps as row 1. XPos was reset to StartX just above, so the
            ' columns line up with row 1.
            Dim wkWages2 As Integer = CalcWeeklyWages2(modGlobal.Settings.BudgetData)
            Dim wkCont2 As Integer = CalcWeeklyCont2(modGlobal.Settings.BudgetData)
            Dim wkSup2 As Integer = CalcWeeklySup2(modGlobal.Settings.BudgetData)
            Dim wkOther2 As Integer = CalcWeeklyOther2(modGlobal.Settings.BudgetData)
            Dim wkTotal2 As Integer = CalcWeeklyTotal2(modGlobal.Settings.BudgetData)
            Dim wkProfit2 As Integer = CalcWeeklyProfit2(modGlobal.Settings.BudgetData)
            ' Same weighting as level 1, using the same rates on the level-2 figures.
            LevelTotal = wkWages2 * modGlobal.Settings.Rates.Wages + wkCont2 * modGlobal.Settings.Rates.Cont + wkSup2 * modGlobal.Settings.Rates.Supervision + wkOther2 * modGlobal.Settings.Rates.Overhead + wkTotal2 * modGlobal.Settings.Rates.Total + wkProfit2 * modGlobal.Settings.Rates.Profit
            TempTotal += LevelTotal

            'print row 2 totals
            TempStr = wkWages2
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            ' Rows 2 to 5 use a fixed 2-pixel offset for the text and icon rather than
            ' LineThickness. That matches LineThickness in portrait, but in landscape these rows
            ' sit 2 pixels nearer their column edge than row 1.
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnWages, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkCont2
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnCont, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkSup2
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.BtnSupervision, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkOther2
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnOverhead, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkTotal2
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnTotal, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkProfit2
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.BtnProfit, XPos + 2, StartY)
            XPos += RowHeight
            ' Only the decoded label changes from row to row; the layout matches row 1's level
            ' line.
            LevelStr = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAAMgAgAD0AIAA=") & LevelTotal
            modGlobal.Settings.TextSize = PrintView.MeasureString(LevelStr, fntPrintFont)
            PrintView.DrawString(LevelStr, fntPrintFont, fntBrush, CSng((Width - modGlobal.Settings.TextSize.Width) / 2), CSng(StartY + MaxWidth))
            ' Moves to row 3. After this step, StartY has grown by two EndRange steps since the
            ' first row.
            StartY += EndRange

            'Get totals for line3
            XPos = StartX
            ' Level 3 figures, drawn on the same six-column grid.
            Dim wkWages3 As Integer = CalcWeeklyWages3(modGlobal.Settings.BudgetData)
            Dim wkCont3 As Integer = CalcWeeklyCont3(modGlobal.Settings.BudgetData)
            Dim wkSup3 As Integer = CalcWeeklySup3(modGlobal.Settings.BudgetData)
            Dim wkOther3 As Integer = CalcWeeklyOther3(modGlobal.Settings.BudgetData)
            Dim wkTotal3 As Integer = CalcWeeklyTotal3(modGlobal.Settings.BudgetData)
            Dim wkProfit3 As Integer = CalcWeeklyProfit3(modGlobal.Settings.BudgetData)
            ' Level 3 weighted total, added to the running TempTotal below.
            LevelTotal = wkWages3 * modGlobal.Settings.Rates.Wages + wkCont3 * modGlobal.Settings.Rates.Cont + wkSup3 * modGlobal.Settings.Rates.Supervision + wkOther3 * modGlobal.Settings.Rates.Overhead + wkTotal3 * modGlobal.Settings.Rates.Total + wkProfit3 * modGlobal.Settings.Rates.Profit
            TempTotal += LevelTotal

            'print row 3 totals
            TempStr = wkWages3
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnWages, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkCont3
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnCont, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkSup3
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.BtnSupervision, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkOther3
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnOverhead, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkTotal3
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnTotal, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkProfit3
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.BtnProfit, XPos + 2, StartY)
            XPos += RowHeight
            ' Level 3 line, centred and MaxWidth pixels below row 3's top.
            LevelStr = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAAMwAgAD0AIAA=") & LevelTotal
            modGlobal.Settings.TextSize = PrintView.MeasureString(LevelStr, fntPrintFont)
            PrintView.DrawString(LevelStr, fntPrintFont, fntBrush, CSng((Width - modGlobal.Settings.TextSize.Width) / 2), CSng(StartY + MaxWidth))
            ' Moves to row 4.
            StartY += EndRange

            'Get totals for line4
            XPos = StartX
            ' Level 4 figures, laid out the same way as the rows above.
            Dim wkWages4 As Integer = CalcWeeklyWages4(modGlobal.Settings.BudgetData)
            Dim wkCont4 As Integer = CalcWeeklyCont4(modGlobal.Settings.BudgetData)
            Dim wkSup4 As Integer = CalcWeeklySup4(modGlobal.Settings.BudgetData)
            Dim wkOther4 As Integer = CalcWeeklyOther4(modGlobal.Settings.BudgetData)
            Dim wkTotal4 As Integer = CalcWeeklyTotal4(modGlobal.Settings.BudgetData)
            Dim wkProfit4 As Integer = CalcWeeklyProfit4(modGlobal.Settings.BudgetData)
            ' Level 4 weighted total.
            LevelTotal = wkWages4 * modGlobal.Settings.Rates.Wages + wkCont4 * modGlobal.Settings.Rates.Cont + wkSup4 * modGlobal.Settings.Rates.Supervision + wkOther4 * modGlobal.Settings.Rates.Overhead + wkTotal4 * modGlobal.Settings.Rates.Total + wkProfit4 * modGlobal.Settings.Rates.Profit
            TempTotal += LevelTotal

            'print row 4 totals
            TempStr = wkWages4
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnWages, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkCont4
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnCont, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkSup4
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.BtnSupervision, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkOther4
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnOverhead, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkTotal4
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnTotal, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkProfit4
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.BtnProfit, XPos + 2, StartY)
            XPos += RowHeight
            ' Level 4 line, centred under row 4.
            LevelStr = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAANAAgAD0AIAA=") & LevelTotal
            modGlobal.Settings.TextSize = PrintView.MeasureString(LevelStr, fntPrintFont)
            PrintView.DrawString(LevelStr, fntPrintFont, fntBrush, CSng((Width - modGlobal.Settings.TextSize.Width) / 2), CSng(StartY + MaxWidth))
            ' Moves to row 5.
            StartY += EndRange

            'Get totals for line5
            XPos = StartX
            ' Level 5 figures. The contribution figure is held in weeklyCont5, but it feeds the
            ' Cont rate and the btnCont column like the other rows.
            Dim wkWages5 As Integer = CalcWeeklyWages5(modGlobal.Settings.BudgetData)
            Dim weeklyCont5 As Integer = CalcWeeklyCont5(modGlobal.Settings.BudgetData)
            Dim wkSup5 As Integer = CalcWeeklySup5(modGlobal.Settings.BudgetData)
            Dim wkOther5 As Integer = CalcWeeklyOther5(modGlobal.Settings.BudgetData)
            Dim wkTotal5 As Integer = CalcWeeklyTotal5(modGlobal.Settings.BudgetData)
            Dim wkProfit5 As Integer = CalcWeeklyProfit5(modGlobal.Settings.BudgetData)
            ' Level 5 weighted total; this is the last level added to TempTotal.
            LevelTotal = wkWages5 * modGlobal.Settings.Rates.Wages + weeklyCont5 * modGlobal.Settings.Rates.Cont + wkSup5 * modGlobal.Settings.Rates.Supervision + wkOther5 * modGlobal.Settings.Rates.Overhead + wkTotal5 * modGlobal.Settings.Rates.Total + wkProfit5 * modGlobal.Settings.Rates.Profit
            TempTotal += LevelTotal

            'print row 5 totals
            TempStr = wkWages5
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnWages, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = weeklyCont5
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnCont, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkSup5
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.BtnSupervision, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkOther5
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnOverhead, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkTotal5
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.btnTotal, XPos + 2, StartY)
            XPos += RowHeight
            TempStr = wkProfit5
            modGlobal.Settings.TextSize = PrintView.MeasureString(TempStr, fntPrintFont)
            PrintView.DrawString(TempStr, fntPrintFont, fntBrush, XPos - modGlobal.Settings.TextSize.Width, CSng(StartY + 2))
            PrintView.DrawImage(GfxBudget.BtnProfit, XPos + 2, StartY)
            XPos += RowHeight
            ' Level 5 line, centred under row 5.
            LevelStr = StringDecoder.TextCodec.Decode("TABlAHYAZQBsACAANQAgAD0AIAA=") & LevelTotal
            modGlobal.Settings.TextSize = PrintView.MeasureString(LevelStr, fntPrintFont)
            PrintView.DrawString(LevelStr, fntPrintFont, fntBrush, CSng((Width - modGlobal.Settings.TextSize.Width) / 2), CSng(StartY + MaxWidth))
            ' After five steps, StartY is StartY plus five times EndRange. The bold total line
            ' below is drawn at that Y.
            StartY += EndRange

            'end of report
            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' The budget total comes from calculateBudgetTotal on the same BudgetData. It is added
            ' to TempTotal so the GST figure covers it as well as the five levels.
            Dim grandtotal As Double = calculateBudgetTotal(modGlobal.Settings.BudgetData)
            TempTotal += grandtotal
            ' The output is the decoded prefix, then grandtotal, then the decoded suffix, measured
            ' and drawn in BoldFont rather than the print font.
            Dim Output As String = StringDecoder.TextCodec.Decode("KwAgAA==") & grandtotal & StringDecoder.TextCodec.Decode("IABUAGkAbQBlACAAQgBvAG4AdQBzAA==")
            ' BoldFont is measured here because its width differs from the print font; centring
            ' with the print font's width would shift the line.
            modGlobal.Settings.TextSize = PrintView.MeasureString(Output, modGlobal.Settings.BoldFont)
            PrintView.DrawString(Output, modGlobal.Settings.BoldFont, fntBrush, CSng((Width - modGlobal.Settings.TextSize.Width) / 2), CSng(StartY))

            ' The GST string is measured once, and that width is reused to centre all three
            ' layers. calculateGstTotal must return the same string for the same TempTotal on each
            ' call, or the layers will not line up with this measurement.
            modGlobal.Settings.TextSize = PrintView.MeasureString(calculateGstTotal(TempTotal), modGlobal.Settings.GstFont)
            ' The first layer is drawn with fntBrush at the base position (Width minus text width,
            ' halved; Y = ColSpacing).
            PrintView.DrawString(calculateGstTotal(TempTotal), modGlobal.Settings.GstFont, fntBrush, CSng((Width - modGlobal.Settings.TextSize.Width) / 2), CSng(ColSpacing))
            ' The second layer is drawn with regBrush, 2 pixels up and left of the first, so the
            ' fntBrush copy shows as an offset edge behind it.
            PrintView.DrawString(calculateGstTotal(TempTotal), modGlobal.Settings.GstFont, regBrush, CSng((Width - modGlobal.Settings.TextSize.Width) / 2 - 2), CSng(ColSpacing - 2))
            ' The last layer is drawn with gstBrush, 4 pixels up and left, and lands on top. In
            ' non-A3 portrait the three Y values are -1, -3 and -5.
            PrintView.DrawString(calculateGstTotal(TempTotal), modGlobal.Settings.GstFont, gstBrush, CSng((Width - modGlobal.Settings.TextSize.Width) / 2 - 4), CSng(ColSpacing - 4))
        End If
    End Sub

#End Region

End Class
End Namespace
