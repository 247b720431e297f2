Namespace BrainSchool
Partial Public Class frmKakuro
    Inherits GameForm(Of frmKakuro)

    Private EKkOvEKkNH(,) As Image
    Private VmNQJVmNUf As Image
    Private GqaOZGqaVr As Image
    Private cboOYcboiN As Image
    Private lgIOxlgIrm As Image

    Private fi As Image
    Private KirO7KirD9 As Image

    Private BKmQKBKmcM As Graphics

    Private vPPOhvPPYG As System.IO.Stream
    Private cr9Ogcr9Ov As System.Reflection.Assembly

    Private r0iO0r0igG As SolidBrush
    Private WSbOaWSbPB As SolidBrush
    Private ocvO9ocvbh As SolidBrush
    Private q9wPlq9wXG As Pen
    Private NtpPmNtpDI As Pen
    Private yNRPnyNRBa As Pen
    Private r2SPor2SMu As Pen

    Private h8gPth8g83 As Color
    Private F2ePvF2eao As Color
    Private rjJPwrjJBX As Color
    Private x7SPxx7Smn As Color
    Private NMDQANMDhf As Color

    Private nD0PInD0j1 As Integer

    Private Sub LoadBackgroundImages(ByVal d As String)

        '####################################################################################
        'pre-initialise the graphic images prior to starting up the game
        '####################################################################################

        Dim imgc As Bitmap
        Dim g As Graphics

        ' The file path is tried first. Any exception while loading it falls back to the sheet
        ' embedded in the assembly, so a bad or missing path never reaches the caller from here.
        Try
            imgc = New Bitmap(d)
        Catch ex As Exception
            vPPOhvPPYG = cr9Ogcr9Ov.GetManifestResourceStream( _
            StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AQgBhAGMAawBnAHIAbwB1AG4AZABTAGgAYQBkAGUAcwBPAGYAQgBsAHUAZQAuAGcAaQBmAA=="))
            imgc = New Bitmap(vPPOhvPPYG)
        End Try

        ' There are three layouts: QVGA square (167 px board, 19 px tiles), QVGA non-square (237
        ' px board, 27 px tiles) and full size (480 px board, 53 px tiles). The source rectangles
        ' are fixed sheet coordinates, so a replacement sheet must keep this exact arrangement.
        If ViBQyViBCP.QVGA Then

            If ViBQyViBCP.Square Then
                fi = New Bitmap(167, 167)
                g = Graphics.FromImage(fi)
                g.DrawImage(imgc, New Rectangle(0, 0, 167, 167), New Rectangle(490, 247, 167, 167), GraphicsUnit.Pixel)

                GqaOZGqaVr = New Bitmap(19, 19)
                g = Graphics.FromImage(GqaOZGqaVr)
                g.DrawImage(imgc, New Rectangle(0, 0, 19, 19), New Rectangle(571, 519, 19, 19), GraphicsUnit.Pixel)

                cboOYcboiN = New Bitmap(19, 19)
                g = Graphics.FromImage(cboOYcboiN)
                g.DrawImage(imgc, New Rectangle(0, 0, 19, 19), New Rectangle(657, 519, 19, 19), GraphicsUnit.Pixel)

            Else
                fi = New Bitmap(237, 237)
                g = Graphics.FromImage(fi)
                g.DrawImage(imgc, New Rectangle(0, 0, 237, 237), New Rectangle(490, 0, 237, 237), GraphicsUnit.Pixel)

                GqaOZGqaVr = New Bitmap(27, 27)
                g = Graphics.FromImage(GqaOZGqaVr)
                g.DrawImage(imgc, New Rectangle(0, 0, 27, 27), New Rectangle(571, 490, 27, 27), GraphicsUnit.Pixel)

                cboOYcboiN = New Bitmap(27, 27)
                g = Graphics.FromImage(cboOYcboiN)
                g.DrawImage(imgc, New Rectangle(0, 0, 27, 27), New Rectangle(657, 490, 27, 27), GraphicsUnit.Pixel)

            End If

        Else
            fi = New Bitmap(480, 480)
            g = Graphics.FromImage(fi)
            g.DrawImage(imgc, New Rectangle(0, 0, 480, 480), New Rectangle(0, 0, 480, 480), GraphicsUnit.Pixel)

            GqaOZGqaVr = New Bitmap(53, 53)
            g = Graphics.FromImage(GqaOZGqaVr)
            g.DrawImage(imgc, New Rectangle(0, 0, 53, 53), New Rectangle(516, 490, 53, 53), GraphicsUnit.Pixel)

            cboOYcboiN = New Bitmap(53, 53)
            g = Graphics.FromImage(cboOYcboiN)
            g.DrawImage(imgc, New Rectangle(0, 0, 53, 53), New Rectangle(602, 490, 53, 53), GraphicsUnit.Pixel)
        End If
        imgc.Dispose()
        If vPPOhvPPYG IsNot Nothing Then vPPOhvPPYG.Close()

        'pre-draw the main background to enable faster repainting during game
        If qoyNIqoym5() = False Then Exit Sub

        ' Each group of colour fields is read straight after its SetPenColors call. Moving a line
        ' across the calls changes which set a pen or brush receives.
        SetPenColors(0)
        r2SPor2SMu.Color = h8gPth8g83
        yNRPnyNRBa.Color = F2ePvF2eao
        NtpPmNtpDI.Color = rjJPwrjJBX
        q9wPlq9wXG.Color = x7SPxx7Smn
        ocvO9ocvbh.Color = F2ePvF2eao

        SetPenColors(10)
        r0iO0r0igG.Color = NMDQANMDhf
        WSbOaWSbPB.Color = Color.White

        ' The fill covers 240 or 480 px, but in QVGA the board image is only 167 or 237 px. The
        ' uncovered right and bottom area keeps the fill colour.
        BKmQKBKmcM = Graphics.FromImage(VmNQJVmNUf)
        If ViBQyViBCP.QVGA Then
            BKmQKBKmcM.FillRectangle(Imaging.AppState.WhiteBrush, 0, 0, 240, 240)
        Else
            BKmQKBKmcM.FillRectangle(Imaging.AppState.WhiteBrush, 0, 0, 480, 480)
        End If

        BKmQKBKmcM.DrawImage(fi, 0, 0)

    End Sub

    ''' <summary>
    ''' In candidate mode only the candidate image is drawn, and its x offset depends on the layout.
    ''' Otherwise a rectangle marks row fb, which must be 1 to 6; any other value draws nothing.
    ''' </summary>
    Private Sub DrawSelectionMarker()
        If RN3QxRN36n.EditCandidateMode Then
            If ViBQyViBCP.QVGA Then
                If ViBQyViBCP.Square Then
                    hlvOshlvWV.DrawImage(KirO7KirD9, 42, 0)
                Else
                    hlvOshlvWV.DrawImage(KirO7KirD9, 60, 0)
                End If
            Else
                hlvOshlvWV.DrawImage(KirO7KirD9, 120, 0)
            End If
            Exit Sub
        End If

        ' Row pitch is 7, 10 or 20 px per layout. For example, fb = 3 in full size gives y = 2 +
        ' (3 - 1) * 20 = 42.
        Select Case fb
            Case 1
                If ViBQyViBCP.QVGA Then
                    If ViBQyViBCP.Square Then
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 43, 1, 10, 5)
                    Else
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 61, 1, 16, 8)
                    End If
                Else
                    hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 122, 2, 32, 17)
                End If
            Case 2
                If ViBQyViBCP.QVGA Then
                    If ViBQyViBCP.Square Then
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 43, 8, 10, 5)
                    Else
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 61, 11, 16, 8)
                    End If
                Else
                    hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 122, 22, 32, 17)
                End If
            Case 3
                If ViBQyViBCP.QVGA Then
                    If ViBQyViBCP.Square Then
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 43, 15, 10, 5)
                    Else
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 61, 21, 16, 8)
                    End If
                Else
                    hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 122, 42, 32, 17)
                End If
            Case 4
                If ViBQyViBCP.QVGA Then
                    If ViBQyViBCP.Square Then
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 43, 22, 10, 5)
                    Else
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 61, 31, 16, 8)
                    End If
                Else
                    hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 122, 62, 32, 17)
                End If
            Case 5
                If ViBQyViBCP.QVGA Then
                    If ViBQyViBCP.Square Then
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 43, 29, 10, 5)
                    Else
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 61, 41, 16, 8)
                    End If
                Else
                    hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 122, 82, 32, 17)
                End If
            Case 6
                If ViBQyViBCP.QVGA Then
                    If ViBQyViBCP.Square Then
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 43, 36, 10, 5)
                    Else
                        hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 61, 51, 16, 8)
                    End If
                Else
                    hlvOshlvWV.DrawRectangle(Imaging.AppState.RedPen, 122, 102, 32, 17)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' This uses the same file-then-resource fallback as the background loader.
    ''' </summary>
    Private Sub LoadNumberImages(ByVal d As String)

        '####################################################################################
        'pre-initialise the graphic images prior to starting up the game
        '####################################################################################


        Dim imgc As Bitmap
        Dim Xxa As Integer
        Dim g As Graphics
        Try
            imgc = New Bitmap(d)
        Catch ex As Exception
            vPPOhvPPYG = cr9Ogcr9Ov.GetManifestResourceStream( _
            StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ARgBvAHIAZQBnAHIAbwB1AG4AZABOAHUAbQBiAGUAcgBzAEEAcgBpAGEAbAAuAGcAaQBmAA=="))
            imgc = New Bitmap(vPPOhvPPYG)
        End Try

        ' Pixel (1,1) of the sheet is used as both the low and high key, so only that exact colour
        ' becomes transparent when drawing with ex. The key is set even if the check below exits
        ' early.
        ex = New System.Drawing.Imaging.ImageAttributes
        ex.SetColorKey(imgc.GetPixel(1, 1), imgc.GetPixel(1, 1))


        If qoyNIqoym5() = False Then Exit Sub

        If ViBQyViBCP.QVGA Then
            If ViBQyViBCP.Square Then

                ' The loop counter is a field, so it is left at 10 after the loops. Both tile
                ' arrays must allow indices up to (9, 6).
                For nD0PInD0j1 = 1 To 9
                    For Xxa = 0 To 6

                        ' Tiles are 17 px on an 18 px stride, which skips a 1 px grid line. For
                        ' example, digit 3, column 2 is taken from x = 377 + 2 * 18 = 413, y = 307
                        ' + 2 * 18 = 343.
                        UuBPCUuBPY(nD0PInD0j1, Xxa) = New Bitmap(17, 17)
                        g = Graphics.FromImage(UuBPCUuBPY(nD0PInD0j1, Xxa))
                        g.DrawImage(imgc, New Rectangle(0, 0, 17, 17), _
                         New Rectangle(377 + Xxa * 18, 307 + (nD0PInD0j1 - 1) * 18, 17, 17), GraphicsUnit.Pixel)

                        ' In the square layout both arrays receive identical crops.
                        EKkOvEKkNH(nD0PInD0j1, Xxa) = New Bitmap(17, 17)
                        g = Graphics.FromImage(EKkOvEKkNH(nD0PInD0j1, Xxa))
                        g.DrawImage(imgc, New Rectangle(0, 0, 17, 17), _
                         New Rectangle(377 + Xxa * 18, 307 + (nD0PInD0j1 - 1) * 18, 17, 17), GraphicsUnit.Pixel)

                    Next
                Next

                vipOwvipuf = New Bitmap(53, 5)
                g = Graphics.FromImage(vipOwvipuf)
                g.DrawImage(imgc, New Rectangle(0, 0, 53, 5), New Rectangle(455, 284, 53, 5), GraphicsUnit.Pixel)

                lgIOxlgIrm = New Bitmap(53, 5)
                g = Graphics.FromImage(lgIOxlgIrm)
                g.DrawImage(imgc, New Rectangle(0, 0, 53, 5), New Rectangle(455, 290, 53, 5), GraphicsUnit.Pixel)

            Else '"PocketPC (240*320)"

                For nD0PInD0j1 = 1 To 9
                    For Xxa = 0 To 6

                        ' Here the first array gets 25 px tiles on a 26 px stride, while the
                        ' second array keeps the 17 px tiles from the small grid.
                        UuBPCUuBPY(nD0PInD0j1, Xxa) = New Bitmap(25, 25)
                        g = Graphics.FromImage(UuBPCUuBPY(nD0PInD0j1, Xxa))
                        g.DrawImage(imgc, New Rectangle(0, 0, 25, 25), _
                         New Rectangle(377 + Xxa * 26, 1 + (nD0PInD0j1 - 1) * 26, 25, 25), GraphicsUnit.Pixel)

                        EKkOvEKkNH(nD0PInD0j1, Xxa) = New Bitmap(17, 17)
                        g = Graphics.FromImage(EKkOvEKkNH(nD0PInD0j1, Xxa))
                        g.DrawImage(imgc, New Rectangle(0, 0, 17, 17), _
                         New Rectangle(377 + Xxa * 18, 307 + (nD0PInD0j1 - 1) * 18, 17, 17), GraphicsUnit.Pixel)

                    Next
                Next

                vipOwvipuf = New Bitmap(71, 7)
                g = Graphics.FromImage(vipOwvipuf)
                g.DrawImage(imgc, New Rectangle(0, 0, 71, 7), New Rectangle(377, 284, 71, 7), GraphicsUnit.Pixel)

                lgIOxlgIrm = New Bitmap(71, 7)
                g = Graphics.FromImage(lgIOxlgIrm)
                g.DrawImage(imgc, New Rectangle(0, 0, 71, 7), New Rectangle(377, 292, 71, 7), GraphicsUnit.Pixel)

            End If
        Else

            For nD0PInD0j1 = 1 To 9
                For Xxa = 0 To 6

                    ' At full size both arrays use the 51 px grid on a 52 px stride starting at
                    ' (1,1). For example, digit 9, column 6 comes from (313, 417).
                    UuBPCUuBPY(nD0PInD0j1, Xxa) = New Bitmap(51, 51)
                    g = Graphics.FromImage(UuBPCUuBPY(nD0PInD0j1, Xxa))
                    g.DrawImage(imgc, New Rectangle(0, 0, 51, 51), _
                     New Rectangle(1 + Xxa * 52, 1 + (nD0PInD0j1 - 1) * 52, 51, 51), GraphicsUnit.Pixel)

                    EKkOvEKkNH(nD0PInD0j1, Xxa) = New Bitmap(51, 51)
                    g = Graphics.FromImage(EKkOvEKkNH(nD0PInD0j1, Xxa))
                    g.DrawImage(imgc, New Rectangle(0, 0, 51, 51), _
                     New Rectangle(1 + Xxa * 52, 1 + (nD0PInD0j1 - 1) * 52, 51, 51), GraphicsUnit.Pixel)

                Next
            Next

            vipOwvipuf = New Bitmap(116, 12)
            g = Graphics.FromImage(vipOwvipuf)
            g.DrawImage(imgc, New Rectangle(0, 0, 116, 12), New Rectangle(377, 247, 116, 12), GraphicsUnit.Pixel)


            lgIOxlgIrm = New Bitmap(116, 12)
            g = Graphics.FromImage(lgIOxlgIrm)
            g.DrawImage(imgc, New Rectangle(0, 0, 116, 12), New Rectangle(377, 260, 116, 12), GraphicsUnit.Pixel)

        End If
        imgc.Dispose()
        If vPPOhvPPYG IsNot Nothing Then vPPOhvPPYG.Close()

    End Sub

    ''' <summary>
    ''' The cell is addressed as (jDdOyjDdXP, LeZOzLeZ3K), first index then second. Swapping them
    ''' clears a different cell.
    ''' </summary>
    Private Sub ClearSelectedCell()

        If RN3QxRN36n.EditCandidateMode = False Then
            AG5MuAG5kV("", _
             StringDecoder.TextCodec.Decode("UwBUAEEATgBEAEEAUgBEAA=="))
            ' fn runs before the answer entries are zeroed.
            fn()
            ' In answer mode both the answer value and its companion byte array entry are reset to
            ' 0.
            Jb0PFJb0Au(jDdOyjDdXP, LeZOzLeZ3K) = 0
            wVGPBwVGSJ(jDdOyjDdXP, LeZOzLeZ3K) = 0
            lQPM6lQPWG()
        Else
            AG5MuAG5kV("", _
             StringDecoder.TextCodec.Decode("QwBBAE4ARABJAEQAQQBUAEUA"))
            'Erase User Candidates
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 1) = 0
            ' Candidate slots 1 to 9 are cleared, and slot 0 is never touched here.
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 2) = 0
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 3) = 0
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 4) = 0
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 5) = 0
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 6) = 0
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 7) = 0
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 8) = 0
            mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 9) = 0
            ' In candidate mode lQPM6lQPWG is followed by three further calls, while answer mode
            ' calls only lQPM6lQPWG.
            lQPM6lQPWG()
            fq()
            e7CMpe7CJv()
            fw()

        End If

    End Sub

End Class
End Namespace
