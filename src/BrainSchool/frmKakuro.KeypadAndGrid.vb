Imports System.Drawing.Imaging

Namespace BrainSchool
Partial Public Class frmKakuro
    Inherits GameForm(Of frmKakuro)

#Region " Variables etc "

    Private iSiO1iSimQ As Integer ' Mouse down co-ords
    Private gy6O2gy6cq As Boolean ' Has moved while mouse down
    Private nrWO3nrWXR As Integer ' Keypad offset
    Private ex As ImageAttributes
    Private HdVO5HdVdF As Integer
    Private gZBO8gZB2o As Integer
    Private Of1OfOf1wB As SolidBrush
    Private NxdOjNxdpg As Image
    Private Z7AOqZ7AOG As Integer ' x loop-variable for array-row
    Private fa As Integer ' y loop-variable for array-col
    Private hlvOshlvWV As Graphics
    Private vipOwvipuf As Image
    ''' <summary>
    ''' Selected cell column and row, 1-based (1 to 9). They are used as (value - 1) times the cell
    ''' size.
    ''' </summary>
    Private jDdOyjDdXP As Integer ' Selected box co-ords
    Private LeZOzLeZ3K As Integer
    Private fb As Integer
    Private wVGPBwVGSJ(,) As Byte
    Private UuBPCUuBPY(,) As Image
    ''' <summary>
    ''' Notes per cell: the third index 1 to 9 is the note digit, and a value of 1 means the note is
    ''' set.
    ''' </summary>
    Private mrNPDmrNBA(,,) As Byte
    Private Jb0PFJb0Au(,) As Integer
    Private LQbPMLQbYa As Integer ' x pixel offset on screen
    Private IbjPNIbjh6 As Integer ' y pixel offset on screen
    Private PFSPXPFSjq As Boolean
    Private paLP3paL4t As Double
    Private E7NPiE7NhK As Pen
    Private xPHQLxPHoD As Graphics
    Private dm9QMdm9PI As Image
    Private j7MQUj7MFe As Integer ' Image resolution per dimension
    Private Const DY2Q7DY2Uf As Integer = 50
    Private CwwQwCwwlV As Boolean
    Private RN3QxRN36n As ProgramFlags
    Private ViBQyViBCP As Orient

    Friend WithEvents picSuDokuGrid As PictureBox
    Friend WithEvents picNewKeypad As PictureBox

    Private Sub generateEditCellImage()


        If ViBQyViBCP.QVGA Then

            If ViBQyViBCP.Square Then
                hlvOshlvWV.DrawImage(NxdOjNxdpg, 43, 43)
            Else
                hlvOshlvWV.DrawImage(NxdOjNxdpg, 61, 61)
            End If
        Else
            hlvOshlvWV.DrawImage(NxdOjNxdpg, 122, 122)
        End If
        ' Draw filled notes
        If ViBQyViBCP.QVGA Then
            If ViBQyViBCP.Square Then
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 1) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 1, 1, 13, 13)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 2) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 15, 1, 13, 13)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 3) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 29, 1, 13, 13)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 4) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 1, 15, 13, 13)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 5) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 15, 15, 13, 13)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 6) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 29, 15, 13, 13)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 7) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 1, 29, 13, 13)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 8) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 15, 29, 13, 13)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 9) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 29, 29, 13, 13)
            Else
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 1) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 2, 2, 17, 17)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 2) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 22, 2, 17, 17)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 3) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 42, 2, 17, 17)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 4) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 2, 22, 17, 17)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 5) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 22, 22, 17, 17)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 6) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 42, 22, 17, 17)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 7) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 2, 42, 17, 17)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 8) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 22, 42, 17, 17)
                If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 9) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 42, 42, 17, 17)
            End If

        Else
            If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 1) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 4, 4, 34, 34)
            If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 2) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 44, 4, 34, 34)
            If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 3) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 84, 4, 34, 34)
            If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 4) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 4, 44, 34, 34)
            If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 5) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 44, 44, 34, 34)
            If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 6) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 84, 44, 34, 34)
            If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 7) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 4, 84, 34, 34)
            If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 8) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 44, 84, 34, 34)
            If mrNPDmrNBA(jDdOyjDdXP, LeZOzLeZ3K, 9) = 1 Then hlvOshlvWV.FillRectangle(Of1OfOf1wB, 84, 84, 34, 34)
        End If


        If ViBQyViBCP.QVGA Then
            If ViBQyViBCP.Square Then
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(5, 5, 5, 5), 0, 0, 5, 5, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(19, 5, 5, 5), 6, 0, 5, 5, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(33, 5, 5, 5), 12, 0, 5, 5, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(5, 19, 5, 5), 18, 0, 5, 5, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(19, 19, 5, 5), 24, 0, 5, 5, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(33, 19, 5, 5), 30, 0, 5, 5, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(5, 33, 5, 5), 36, 0, 5, 5, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(19, 33, 5, 5), 42, 0, 5, 5, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(33, 33, 5, 5), 48, 0, 5, 5, GraphicsUnit.Pixel, ex)
            Else
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(7, 7, 7, 7), 0, 0, 7, 7, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(27, 7, 7, 7), 8, 0, 7, 7, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(47, 7, 7, 7), 16, 0, 7, 7, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(7, 27, 7, 7), 24, 0, 7, 7, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(27, 27, 7, 7), 32, 0, 7, 7, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(47, 27, 7, 7), 40, 0, 7, 7, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(7, 47, 7, 7), 48, 0, 7, 7, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(27, 47, 7, 7), 56, 0, 7, 7, GraphicsUnit.Pixel, ex)
                hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(47, 47, 7, 7), 64, 0, 7, 7, GraphicsUnit.Pixel, ex)
            End If
        Else

            hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(14, 14, 12, 12), 0, 0, 12, 12, GraphicsUnit.Pixel, ex)
            hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(54, 14, 12, 12), 13, 0, 12, 12, GraphicsUnit.Pixel, ex)
            hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(94, 14, 12, 12), 26, 0, 12, 12, GraphicsUnit.Pixel, ex)

            hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(14, 54, 12, 12), 39, 0, 12, 12, GraphicsUnit.Pixel, ex)
            hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(54, 54, 12, 12), 52, 0, 12, 12, GraphicsUnit.Pixel, ex)
            hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(94, 54, 12, 12), 65, 0, 12, 12, GraphicsUnit.Pixel, ex)

            hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(14, 94, 12, 12), 78, 0, 12, 12, GraphicsUnit.Pixel, ex)
            hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(54, 94, 12, 12), 91, 0, 12, 12, GraphicsUnit.Pixel, ex)
            hlvOshlvWV.DrawImage(vipOwvipuf, New Rectangle(94, 94, 12, 12), 104, 0, 12, 12, GraphicsUnit.Pixel, ex)

        End If

    End Sub

    Private Sub picNewKeypad_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewKeypad.MouseMove
        If RN3QxRN36n.KeypadIsDraggable And e.Button = MouseButtons.Left Then
            ' Moves of 3 pixels or less on both axes are treated as tap jitter, so a tap is not
            ' mistaken for a drag. e.X and e.Y are relative to the keypad, which moves with each
            ' step. Keeping iSiO1iSimQ and gZBO8gZB2o unchanged therefore keeps the original grab
            ' point under the pointer.
            If Math.Abs(CInt((e.X - iSiO1iSimQ))) > 3 Or Math.Abs(CInt((e.Y - gZBO8gZB2o))) > 3 Then
                picNewKeypad.Left += e.X - iSiO1iSimQ
                picNewKeypad.Top += e.Y - gZBO8gZB2o
                gy6O2gy6cq = True
            End If

        End If


    End Sub

#End Region

#Region " The New Hard Keypad "

    Private Sub picNewKeypad_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewKeypad.MouseUp
        Dim Xc0 As Integer ' Left co-ords
        Dim Xc1 As Integer
        Dim Xc2 As Integer
        Dim Xc3 As Integer
        Dim Xc4 As Integer

        Dim Yc0 As Integer ' Top co-ords
        Dim Yc1 As Integer
        Dim Yc2 As Integer
        Dim Yc3 As Integer
        Dim Yc4 As Integer
        Dim Yc5 As Integer
        Dim Yc6 As Integer
        Dim Yc7 As Integer


        ' A release that ends a drag only clears the drag flag. Without this exit, dropping the
        ' keypad would also press whichever key lay under the pointer.
        If gy6O2gy6cq = True Then
            gy6O2gy6cq = False
            Exit Sub
        End If

        If ViBQyViBCP.QVGA Then
            If ViBQyViBCP.Square Then
                Xc0 = 0
                Xc1 = 14
                Xc2 = 28
                Xc3 = 42
                Xc4 = 54

                Yc0 = 0
                Yc1 = 7
                Yc2 = 14
                Yc3 = 21
                Yc4 = 28
                Yc5 = 35
                Yc6 = 42
                Yc7 = 54
            Else
                Xc0 = 0
                Xc1 = 20
                Xc2 = 40
                Xc3 = 60
                Xc4 = 80

                Yc0 = 0
                Yc1 = 10
                Yc2 = 20
                Yc3 = 30
                Yc4 = 40
                Yc5 = 50
                Yc6 = 60
                Yc7 = 80
            End If
        Else
            Xc0 = 0
            Xc1 = 40
            Xc2 = 80
            Xc3 = 120
            Xc4 = 160

            Yc0 = 0
            Yc1 = 20
            Yc2 = 40
            Yc3 = 60
            Yc4 = 80
            Yc5 = 100
            Yc6 = 120
            Yc7 = 160
        End If

        ' Bounds are inclusive on both ends, so a tap exactly on a shared edge goes to the first
        ' branch that matches. For example, in the VGA layout, x = 40 and y = 30 is digit 1, not
        ' digit 2. Digits fill a 3x3 grid in columns Xc0 to Xc3, and each digit row spans two Y
        ' bands. Taps beyond Xc4 or Yc7 match nothing and are ignored.
        If e.X >= Xc0 And e.X <= Xc1 And e.Y >= Yc0 And e.Y <= Yc2 Then
            MN2MkMN20N(1)
            If RN3QxRN36n.EditCandidateMode Then jaRMqjaRbZ()
        ElseIf e.X >= Xc1 And e.X <= Xc2 And e.Y >= Yc0 And e.Y <= Yc2 Then
            MN2MkMN20N(2)
            If RN3QxRN36n.EditCandidateMode Then jaRMqjaRbZ()
        ElseIf e.X >= Xc2 And e.X <= Xc3 And e.Y >= Yc0 And e.Y <= Yc2 Then
            MN2MkMN20N(3)
            If RN3QxRN36n.EditCandidateMode Then jaRMqjaRbZ()

        ElseIf e.X >= Xc0 And e.X <= Xc1 And e.Y >= Yc2 And e.Y <= Yc4 Then
            MN2MkMN20N(4)
            If RN3QxRN36n.EditCandidateMode Then jaRMqjaRbZ()
        ElseIf e.X >= Xc1 And e.X <= Xc2 And e.Y >= Yc2 And e.Y <= Yc4 Then
            MN2MkMN20N(5)
            If RN3QxRN36n.EditCandidateMode Then jaRMqjaRbZ()
        ElseIf e.X >= Xc2 And e.X <= Xc3 And e.Y >= Yc2 And e.Y <= Yc4 Then
            MN2MkMN20N(6)
            If RN3QxRN36n.EditCandidateMode Then jaRMqjaRbZ()

        ElseIf e.X >= Xc0 And e.X <= Xc1 And e.Y >= Yc4 And e.Y <= Yc6 Then
            MN2MkMN20N(7)
            If RN3QxRN36n.EditCandidateMode Then jaRMqjaRbZ()
        ElseIf e.X >= Xc1 And e.X <= Xc2 And e.Y >= Yc4 And e.Y <= Yc6 Then
            MN2MkMN20N(8)
            If RN3QxRN36n.EditCandidateMode Then jaRMqjaRbZ()
        ElseIf e.X >= Xc2 And e.X <= Xc3 And e.Y >= Yc4 And e.Y <= Yc6 Then
            MN2MkMN20N(9)
            If RN3QxRN36n.EditCandidateMode Then jaRMqjaRbZ()

        ElseIf e.X >= Xc1 And e.X <= Xc3 And e.Y >= Yc6 And e.Y <= Yc7 Then
            qGuMnqGuXr()
        ElseIf e.X >= Xc0 And e.X <= Xc1 And e.Y >= Yc6 And e.Y <= Yc7 Then
            ga()

        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc0 And e.Y <= Yc1 And RN3QxRN36n.EditCandidateMode = False Then ' Top Right
            ' The sound plays only when this setting is exactly the string "On". The comparison is
            ' case-sensitive.
            If Imaging.AppState.CurrentRecord.SoundsEnabled = "On" Then

                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            fb = 1
            jaRMqjaRbZ()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc1 And e.Y <= Yc2 And RN3QxRN36n.EditCandidateMode = False Then
            If Imaging.AppState.CurrentRecord.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            fb = 2
            jaRMqjaRbZ()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc2 And e.Y <= Yc3 And RN3QxRN36n.EditCandidateMode = False Then
            If Imaging.AppState.CurrentRecord.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            fb = 3
            jaRMqjaRbZ()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc3 And e.Y <= Yc4 And RN3QxRN36n.EditCandidateMode = False Then
            If Imaging.AppState.CurrentRecord.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            fb = 4
            jaRMqjaRbZ()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc4 And e.Y <= Yc5 And RN3QxRN36n.EditCandidateMode = False Then
            If Imaging.AppState.CurrentRecord.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            fb = 5
            jaRMqjaRbZ()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc5 And e.Y <= Yc6 And RN3QxRN36n.EditCandidateMode = False Then
            If Imaging.AppState.CurrentRecord.SoundsEnabled = "On" Then
                Imaging.AppState.LeftSpeaker.playSound(Imaging.AppState.ClickSound)
            End If
            fb = 6
            jaRMqjaRbZ()
        ElseIf e.X >= Xc3 And e.X <= Xc4 And e.Y >= Yc6 And e.Y <= Yc7 Then
            If RN3QxRN36n.EditCandidateMode = False Then
                RN3QxRN36n.EditCandidateMode = True
            Else
                RN3QxRN36n.EditCandidateMode = False
            End If
            PFSPXPFSjq = False
            jaRMqjaRbZ()
        End If

    End Sub

#End Region

#Region " The New PictureBox Keypad Code "

    ' P/Box routine for keypad
    Private Sub picNewKeypad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewKeypad.MouseDown

        ' The drag flag is reset on every press. Only a MouseMove past the threshold sets it again
        ' before the release.
        gy6O2gy6cq = False

        iSiO1iSimQ = e.X
        gZBO8gZB2o = e.Y

        nrWO3nrWXR = picNewKeypad.Left
        HdVO5HdVdF = picNewKeypad.Top

    End Sub
#End Region

    ''' <summary>
    ''' Moving the form marks the grid for a full refresh and clears PFSPXPFSjq.
    ''' </summary>
    Private Sub frmSudoku_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RN3QxRN36n.GridNeedsARefresh = True
        PFSPXPFSjq = False
    End Sub

    Private Sub CountTickAndCollect()
        paLP3paL4t += 1
        ' A full collection is forced on every tenth call. The counter is a Double, so Mod is
        ' applied to a floating-point value.
        If paLP3paL4t Mod 10 = 0 Then
            GC.Collect()
        End If
    End Sub

    Private Sub DrawGridCells()

        ' When this flag is set, the grid is left as it is and nothing is redrawn.
        If CwwQwCwwlV = True Then
            Exit Sub
        End If

        ' Both loops run 1 to 9, so every grid array needs indices up to 9 in each dimension.
        ' Index 0 is never read here. The counters are fields and are left at 10 when the loops
        ' end.
        Z7AOqZ7AOG = 1
        Do
            fa = 1
            Do
                Dim p As Integer = Jb0PFJb0Au(Z7AOqZ7AOG, fa)
                ' p is an Integer, so comparing it with Nothing is the same as testing p = 0.
                ' Cells whose Jb0PFJb0Au entry is 0 are handed to keYMxkeYib instead of being
                ' drawn from UuBPCUuBPY.
                If p = Nothing Then
                    keYMxkeYib((Z7AOqZ7AOG), (fa))
                Else
                    ' Cells are 1-based, so column 1 starts at pixel 0. With a cell size of 20,
                    ' column 3 would start at 40.
                    LQbPMLQbYa = (Z7AOqZ7AOG - 1) * j7MQUj7MFe
                    IbjPNIbjh6 = (fa - 1) * j7MQUj7MFe

                    byBMibyBKL(Z7AOqZ7AOG, fa)

                    If ViBQyViBCP.QVGA Then
                        If ViBQyViBCP.Square Then
                            ' The image is picked by the cell's Jb0PFJb0Au value and its
                            ' wVGPBwVGSJ byte. Both must be valid indices into UuBPCUuBPY. The
                            ' inset (+2, +1 or +4) places the image inside the cell's grid lines.
                            xPHQLxPHoD.DrawImage(UuBPCUuBPY(Jb0PFJb0Au(Z7AOqZ7AOG, fa), CInt(wVGPBwVGSJ(Z7AOqZ7AOG, fa))), New Rectangle(LQbPMLQbYa + 2, IbjPNIbjh6 + 2, 17, 17), 0, 0,
                                           17, 17, GraphicsUnit.Pixel, ex)
                        Else
                            xPHQLxPHoD.DrawImage(UuBPCUuBPY(Jb0PFJb0Au(Z7AOqZ7AOG, fa), CInt(wVGPBwVGSJ(Z7AOqZ7AOG, fa))), New Rectangle(LQbPMLQbYa + 1, IbjPNIbjh6 + 1, 25, 25), 0, 0,
                                           25, 25, GraphicsUnit.Pixel, ex)
                        End If
                    Else
                        xPHQLxPHoD.DrawImage(UuBPCUuBPY(Jb0PFJb0Au(Z7AOqZ7AOG, fa), CInt(wVGPBwVGSJ(Z7AOqZ7AOG, fa))), New Rectangle(LQbPMLQbYa + 4, IbjPNIbjh6 + 4, 51, 51), 0, 0,
                                           51, 51, GraphicsUnit.Pixel, ex)
                    End If

                End If
                fa = fa + 1
            Loop Until fa > 9

            Z7AOqZ7AOG = Z7AOqZ7AOG + 1
        Loop Until Z7AOqZ7AOG > 9
        ' Assigning the bitmap back to the picture box makes it show what was just drawn on
        ' dm9QMdm9PI.
        picSuDokuGrid.Image = dm9QMdm9PI

    End Sub

    Private Sub DrawSelectionSquare()
        If ViBQyViBCP.QVGA Then
            ' The square QVGA frame is the full cell size. The other QVGA frame is 2 pixels
            ' smaller.
            If ViBQyViBCP.Square Then
                xPHQLxPHoD.DrawRectangle(E7NPiE7NhK, (jDdOyjDdXP - 1) * j7MQUj7MFe + 1, (LeZOzLeZ3K - 1) * j7MQUj7MFe + 1, j7MQUj7MFe, j7MQUj7MFe)
            Else
                xPHQLxPHoD.DrawRectangle(E7NPiE7NhK, (jDdOyjDdXP - 1) * j7MQUj7MFe + 1, (LeZOzLeZ3K - 1) * j7MQUj7MFe + 1, j7MQUj7MFe - 2, j7MQUj7MFe - 2)
            End If
        Else
            ' The larger layout draws two nested rectangles one pixel apart, which gives a
            ' two-pixel frame offset to match the +4 cell inset.
            xPHQLxPHoD.DrawRectangle(E7NPiE7NhK, (jDdOyjDdXP - 1) * j7MQUj7MFe + 3 + 1, (LeZOzLeZ3K - 1) * j7MQUj7MFe + 3 + 1, j7MQUj7MFe - 0, j7MQUj7MFe - 0)
            xPHQLxPHoD.DrawRectangle(E7NPiE7NhK, (jDdOyjDdXP - 1) * j7MQUj7MFe + 3 + 2, (LeZOzLeZ3K - 1) * j7MQUj7MFe + 3 + 2, j7MQUj7MFe - 2, j7MQUj7MFe - 2)
        End If

        picSuDokuGrid.Image = dm9QMdm9PI
    End Sub

End Class
End Namespace
