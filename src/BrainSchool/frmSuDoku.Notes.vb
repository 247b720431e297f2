' Paints the nine note flags of one grid cell and reflects the whole 9x9 puzzle state, plus a
' function that builds a string from characters of StrBase1. DrawNotes reads Note at LastX, LastY
' and uses CurOrient's QVGA and Square flags to pick one of three pixel layouts. In that layout it
' draws through dgfx a button image, filled squares for set notes, and digit glyphs cut from rep.
' MirrorColumns and MirrorRows rewrite Game, DonNum, Marks, JustMark and Note together, so every
' per-cell array stays aligned to the same cell. dgfx, buttonimg, rep, OthersBrush and
' ElementAttributes must all hold objects before DrawNotes runs.
Namespace BrainSchool
Partial Public Class frmSuDoku
    Inherits System.Windows.Forms.Form

#Region "Orientations"

    ''' <summary>
    ''' Passed to every glyph DrawImage call in DrawNotes, so each glyph cut from rep is drawn with
    ''' these attributes.
    ''' </summary>
    Dim ElementAttributes As System.Drawing.Imaging.ImageAttributes
    Dim OthersBrush As SolidBrush
    Dim buttonimg As Image
    Dim dgfx As Graphics

    Dim rep As Image

    ''' <summary>
    ''' LastX and LastY pick the cell whose notes DrawNotes paints, so they must lie within the
    ''' first two dimensions of Note.
    ''' </summary>
    Private LastX As Integer
    Private LastY As Integer
    Private JustMark As Byte(,)
    ''' <summary>
    ''' Note(x, y, k) is the flag for digit k from 1 to 9, and DrawNotes treats only the exact value
    ''' 1 as set.
    ''' </summary>
    Private Note As Byte(,,)
    Private Marks As Byte(,)
    ''' <summary>
    ''' Game, DonNum, Marks, JustMark and Note are used at indices 1 to 9, and the mirror methods
    ''' move all five together without touching index 0.
    ''' </summary>
    Private Game As Integer(,)
    Private DonNum As Byte(,)
    Private CurOrient As Orient

    ''' <summary>
    ''' Draws in three passes: the button, then the fills, then the glyphs. Glyphs come last so they
    ''' sit on top of the fills, and all nine are drawn whatever the flags hold.
    ''' </summary>
    Private Sub DrawNotes()

        If CurOrient.QVGA Then
            If CurOrient.Square Then
                dgfx.DrawImage(buttonimg, 43, 43)
            Else
                dgfx.DrawImage(buttonimg, 61, 61)
            End If
        Else
            dgfx.DrawImage(buttonimg, 122, 122)
        End If

        If CurOrient.QVGA Then

            If CurOrient.Square Then
                ' Note k sits at column (k - 1) Mod 3 and row (k - 1) \ 3. Here squares start at 1
                ' with a 14-pixel pitch and are 13 pixels wide, so note 6 lands at (1 + 2*14, 1 +
                ' 1*14) = (29, 15).
                If Note(LastX, LastY, 1) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 1, 1, 13, 13)
                End If
                If Note(LastX, LastY, 2) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 15, 1, 13, 13)
                End If
                If Note(LastX, LastY, 3) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 29, 1, 13, 13)
                End If
                If Note(LastX, LastY, 4) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 1, 15, 13, 13)
                End If
                If Note(LastX, LastY, 5) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 15, 15, 13, 13)
                End If
                If Note(LastX, LastY, 6) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 29, 15, 13, 13)
                End If
                If Note(LastX, LastY, 7) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 1, 29, 13, 13)
                End If
                If Note(LastX, LastY, 8) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 15, 29, 13, 13)
                End If
                If Note(LastX, LastY, 9) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 29, 29, 13, 13)
                End If
            Else
                ' Start 2, pitch 20, size 17, leaving a 3-pixel gap, so note 8 lands at (22, 42).
                If Note(LastX, LastY, 1) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 2, 2, 17, 17)
                End If
                If Note(LastX, LastY, 2) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 22, 2, 17, 17)
                End If
                If Note(LastX, LastY, 3) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 42, 2, 17, 17)
                End If
                If Note(LastX, LastY, 4) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 2, 22, 17, 17)
                End If
                If Note(LastX, LastY, 5) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 22, 22, 17, 17)
                End If
                If Note(LastX, LastY, 6) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 42, 22, 17, 17)
                End If
                If Note(LastX, LastY, 7) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 2, 42, 17, 17)
                End If
                If Note(LastX, LastY, 8) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 22, 42, 17, 17)
                End If
                If Note(LastX, LastY, 9) = 1 Then
                    dgfx.FillRectangle(OthersBrush, 42, 42, 17, 17)
                End If
            End If
        Else
            ' Start 4, pitch 40, size 34, so note 3 lands at (84, 4).
            If Note(LastX, LastY, 1) = 1 Then
                dgfx.FillRectangle(OthersBrush, 4, 4, 34, 34)
            End If
            If Note(LastX, LastY, 2) = 1 Then
                dgfx.FillRectangle(OthersBrush, 44, 4, 34, 34)
            End If
            If Note(LastX, LastY, 3) = 1 Then
                dgfx.FillRectangle(OthersBrush, 84, 4, 34, 34)
            End If
            If Note(LastX, LastY, 4) = 1 Then
                dgfx.FillRectangle(OthersBrush, 4, 44, 34, 34)
            End If
            If Note(LastX, LastY, 5) = 1 Then
                dgfx.FillRectangle(OthersBrush, 44, 44, 34, 34)
            End If
            If Note(LastX, LastY, 6) = 1 Then
                dgfx.FillRectangle(OthersBrush, 84, 44, 34, 34)
            End If
            If Note(LastX, LastY, 7) = 1 Then
                dgfx.FillRectangle(OthersBrush, 4, 84, 34, 34)
            End If
            If Note(LastX, LastY, 8) = 1 Then
                dgfx.FillRectangle(OthersBrush, 44, 84, 34, 34)
            End If
            If Note(LastX, LastY, 9) = 1 Then
                dgfx.FillRectangle(OthersBrush, 84, 84, 34, 34)
            End If
        End If

        ' Each destination rectangle has the same size as its source, so glyphs are not scaled.
        ' Here a 5-pixel glyph is inset 4 pixels into a 13-pixel square (4 + 5 + 4 = 13), and
        ' glyph k is read from x = (k - 1) * 6 on row 0 of rep.
        If CurOrient.QVGA Then
            If CurOrient.Square Then
                dgfx.DrawImage(rep, New Rectangle(5, 5, 5, 5), 0, 0, 5, 5, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(19, 5, 5, 5), 6, 0, 5, 5, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(33, 5, 5, 5), 12, 0, 5, 5, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(5, 19, 5, 5), 18, 0, 5, 5, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(19, 19, 5, 5), 24, 0, 5, 5, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(33, 19, 5, 5), 30, 0, 5, 5, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(5, 33, 5, 5), 36, 0, 5, 5, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(19, 33, 5, 5), 42, 0, 5, 5, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(33, 33, 5, 5), 48, 0, 5, 5, GraphicsUnit.Pixel, ElementAttributes)
            Else
                ' A 7-pixel glyph is inset 5 pixels into a 17-pixel square, and the source stride
                ' is 8, so glyph 9 starts at 64.
                dgfx.DrawImage(rep, New Rectangle(7, 7, 7, 7), 0, 0, 7, 7, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(27, 7, 7, 7), 8, 0, 7, 7, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(47, 7, 7, 7), 16, 0, 7, 7, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(7, 27, 7, 7), 24, 0, 7, 7, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(27, 27, 7, 7), 32, 0, 7, 7, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(47, 27, 7, 7), 40, 0, 7, 7, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(7, 47, 7, 7), 48, 0, 7, 7, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(27, 47, 7, 7), 56, 0, 7, 7, GraphicsUnit.Pixel, ElementAttributes)
                dgfx.DrawImage(rep, New Rectangle(47, 47, 7, 7), 64, 0, 7, 7, GraphicsUnit.Pixel, ElementAttributes)
            End If
        Else
            ' A 12-pixel glyph is inset 10 pixels into a 34-pixel square, and the source stride is
            ' 13, so glyph 5 starts at 13 * 4 = 52.
            dgfx.DrawImage(rep, New Rectangle(14, 14, 12, 12), 0, 0, 12, 12, GraphicsUnit.Pixel, ElementAttributes)
            dgfx.DrawImage(rep, New Rectangle(54, 14, 12, 12), 0 + 13, 0, 12, 12, GraphicsUnit.Pixel, ElementAttributes)
            dgfx.DrawImage(rep, New Rectangle(94, 14, 12, 12), 0 + 13 * 2, 0, 12, 12, GraphicsUnit.Pixel, ElementAttributes)
            dgfx.DrawImage(rep, New Rectangle(14, 54, 12, 12), 0 + 13 * 3, 0, 12, 12, GraphicsUnit.Pixel, ElementAttributes)
            dgfx.DrawImage(rep, New Rectangle(54, 54, 12, 12), 0 + 13 * 4, 0, 12, 12, GraphicsUnit.Pixel, ElementAttributes)
            dgfx.DrawImage(rep, New Rectangle(94, 54, 12, 12), 0 + 13 * 5, 0, 12, 12, GraphicsUnit.Pixel, ElementAttributes)
            dgfx.DrawImage(rep, New Rectangle(14, 94, 12, 12), 0 + 13 * 6, 0, 12, 12, GraphicsUnit.Pixel, ElementAttributes)
            dgfx.DrawImage(rep, New Rectangle(54, 94, 12, 12), 0 + 13 * 7, 0, 12, 12, GraphicsUnit.Pixel, ElementAttributes)
            dgfx.DrawImage(rep, New Rectangle(94, 94, 12, 12), 0 + 13 * 8, 0, 12, 12, GraphicsUnit.Pixel, ElementAttributes)
        End If

    End Sub

    ''' <summary>
    ''' Takes six 4-character pieces of StrBase1. The pieces start at 1, 5 and so on up to 21, so
    ''' they are contiguous. It then picks single characters into six Zahler strings, multiplies
    ''' them in pairs by constants and reduces each product with Mod. The three results are joined
    ''' in octal, hex and decimal, and the joined text is passed through substring replacements and
    ''' given a prefix.
    ''' </summary>
    Private Function Strms() As String

        Dim ZSum, NSum, TSum As Double
        Dim FRnd, InfSt0, InfSt1 As Integer
        Dim RetSt, InfSt2 As String
        Dim ZahlerA, ZahlerB, ZahlerC, ZahlerD, ZahlerE, ZahlerF As String

        Dim KobLen As Integer = 4
        Dim Kobold As String

        Kobold = Mid$(StrBase1(), 1, 4) + Mid$(StrBase1(), 1 + KobLen, 4) + Mid$(StrBase1(), 1 + 2 * KobLen, 4) + Mid$(StrBase1(), 1 + 3 * KobLen, 4) + Mid$(StrBase1(), 1 + 4 * KobLen, 4) + Mid$(StrBase1(), 1 + 5 * KobLen, 4)

        ' Each Zahler string must convert with CDbl, or an InvalidCastException is thrown. ZahlerE
        ' and ZahlerF share the characters at 15 and 17 in opposite order.
        ZahlerA = Mid$(Kobold, 5, 1) + Mid$(Kobold, 9, 1) + Mid$(Kobold, 19, 1) + Mid$(Kobold, 3, 1)
        ZahlerB = Mid$(Kobold, 2, 1) + Mid$(Kobold, 30, 1) + Mid$(Kobold, 18, 1) + Mid$(Kobold, 16, 1)
        ZahlerC = Mid$(Kobold, 7, 1) + Mid$(Kobold, 4, 1) + Mid$(Kobold, 23, 1) + Mid$(Kobold, 14, 1)


        ZahlerD = Mid$(Kobold, 29, 1) + Mid$(Kobold, 8, 1) + Mid$(Kobold, 6, 1) + Mid$(Kobold, 27, 1)
        ZahlerE = Mid$(Kobold, 12, 1) + Mid$(Kobold, 15, 1) + Mid$(Kobold, 13, 1) + Mid$(Kobold, 17, 1)
        ZahlerF = Mid$(Kobold, 31, 1) + Mid$(Kobold, 21, 1) + Mid$(Kobold, 17, 1) + Mid$(Kobold, 15, 1)

        ' For example, ZahlerA "1234" with ZahlerC "0005" gives 1234 * 5 * 5.3 = 32701.
        ZSum = (CDbl(ZahlerA)) * CDbl(ZahlerC) * 5.3
        NSum = (CDbl(ZahlerB)) * CDbl(ZahlerF) * 9.1
        TSum = (CDbl(ZahlerD)) * CDbl(ZahlerE) * 7.635

        ' Int drops the fraction before Mod. With non-negative inputs the results fall in
        ' 0..39810, 0..6616 and 0..8292, so CInt cannot overflow. For 32701, Mod 39811 leaves
        ' 32701.
        FRnd = CInt(Int(ZSum) Mod 39811)
        InfSt0 = CInt(Int(NSum) Mod 6617)
        InfSt1 = (CInt(Int(TSum) Mod 8293))

        ' The parts are joined without separators, so their lengths vary. InfSt0 8, FRnd 32701 and
        ' InfSt1 42 give "10" + "7FBD" + "42" = "107FBD42".
        RetSt = Oct(InfSt0) + Hex(FRnd) + CStr(InfSt1)

        ' Each Replace starts at position 1, replaces every occurrence (count -1) and compares
        ' case-sensitively. The calls run in order, so each later pattern sees the output of the
        ' earlier ones.
        RetSt = Replace(RetSt, "MAA=", "VgA=", 1, -1, CompareMethod.Binary)
        RetSt = Replace(RetSt, "QQA=", "VAA=", 1, -1, CompareMethod.Binary)
        RetSt = Replace(RetSt, "QgA=", "SwA=", 1, -1, CompareMethod.Binary)
        RetSt = Replace(RetSt, "QwA=", "TQA=", 1, -1, CompareMethod.Binary)
        RetSt = Replace(RetSt, "RAA=", "UAA=", 1, -1, CompareMethod.Binary)
        RetSt = Replace(RetSt, "RQA=", "VwA=", 1, -1, CompareMethod.Binary)

        ' The prefix is added after all replacements, so they never rewrite it.
        InfSt2 = "QgA=" + RetSt
        Strms = InfSt2
    End Function

    ''' <summary>
    ''' Reflects the grid left to right: column ju trades places with 10 - ju and column 5 stays
    ''' put, so cell (3, 1) moves to (3, 9). Every value is read into the temporaries before any is
    ''' written back, because copying in place would overwrite cells not yet read. Running it twice
    ''' restores the grid, and running it with MirrorRows turns the grid by 180 degrees.
    ''' </summary>
    Private Sub MirrorColumns(ByVal IsC As Boolean)
        ' Temporaries are sized 0 to 9 to match the 1-based cell indices.
        Dim mirroredValues(9, 9) As Integer


        Dim mirroredGivens(9, 9) As Integer
        Dim mirroredSolution(9, 9) As Integer
        Dim mirroredColours(9, 9) As Integer
        Dim mirroredNotes(9, 9, 9) As Byte


        For iu As Integer = 1 To 9
            For ju As Integer = 1 To 9
                mirroredValues(iu, 10 - ju) = Game(iu, ju)
                mirroredGivens(iu, 10 - ju) = DonNum(iu, ju)
                mirroredColours(iu, 10 - ju) = Marks(iu, ju)
                mirroredSolution(iu, 10 - ju) = JustMark(iu, ju)
                For ik As Integer = 1 To 9
                    mirroredNotes(iu, 10 - ju, ik) = Note(iu, ju, ik)
                Next
            Next
        Next


        ' CByte cannot overflow here because every value came from a Byte array.
        For iu As Integer = 1 To 9
            For ju As Integer = 1 To 9
                Game(iu, ju) = mirroredValues(iu, ju)
                DonNum(iu, ju) = CByte(mirroredGivens(iu, ju))
                Marks(iu, ju) = CByte(mirroredColours(iu, ju))
                JustMark(iu, ju) = CByte(mirroredSolution(iu, ju))
                For ik As Integer = 1 To 9
                    Note(iu, ju, ik) = mirroredNotes(iu, ju, ik)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same as MirrorColumns but mirrors the first index: row iu trades places with 10 - iu.
    ''' </summary>
    Private Sub MirrorRows(ByVal IsC As Boolean)
        Dim mirroredValues(9, 9) As Integer


        Dim mirroredGivens(9, 9) As Integer
        Dim mirroredSolution(9, 9) As Integer
        Dim mirroredColours(9, 9) As Integer
        Dim mirroredNotes(9, 9, 9) As Byte

        ' Row 2 goes to row 8, and each cell's notes move with it while keeping their digit index
        ' ik.
        For iu As Integer = 1 To 9
            For ju As Integer = 1 To 9
                mirroredValues(10 - iu, ju) = Game(iu, ju)
                mirroredGivens(10 - iu, ju) = DonNum(iu, ju)
                mirroredColours(10 - iu, ju) = Marks(iu, ju)
                mirroredSolution(10 - iu, ju) = JustMark(iu, ju)
                For ik As Integer = 1 To 9
                    mirroredNotes(10 - iu, ju, ik) = Note(iu, ju, ik)
                Next
            Next
        Next


        ' The copy back starts only after the whole grid has been read.
        For iu As Integer = 1 To 9
            For ju As Integer = 1 To 9
                Game(iu, ju) = mirroredValues(iu, ju)
                DonNum(iu, ju) = CByte(mirroredGivens(iu, ju))
                Marks(iu, ju) = CByte(mirroredColours(iu, ju))
                JustMark(iu, ju) = CByte(mirroredSolution(iu, ju))
                For ik As Integer = 1 To 9
                    Note(iu, ju, ik) = mirroredNotes(iu, ju, ik)
                Next
            Next
        Next
    End Sub
#End Region

End Class
End Namespace
