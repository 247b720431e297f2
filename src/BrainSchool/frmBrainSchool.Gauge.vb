' Draws a five-slot progress gauge on the form by painting one of three icons into each slot on
' the shared _graphics surface. DrawGauge takes its icons from _images: slots below the level are
' filled, the slot at the level gets the current icon, and slots above it are empty. Both _images
' and _graphics must be set before any call.
Imports System
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Drawing

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

#Region " Methods "
    ''' <summary>
    ''' The level runs from -1 (nothing started) to 5 (all complete), and any other value matches no
    ''' case and draws nothing. Only the x positions scale with the screen layout, while y is used
    ''' exactly as passed.
    ''' </summary>
    Private Sub DrawGauge(ByVal level As Integer, ByVal y As Integer)
        ' Determine pic x loc.
        Dim firstX As Integer = 19
        ' The slots sit 40 pixels apart starting at 19, which gives 19, 59, 99, 139 and 179.
        Dim secondX As Integer = 59
        Dim thirdX As Integer = 99
        Dim fourthX As Integer = 139
        Dim fifthX As Integer = 179

        ' On a large screen each slot x is doubled, so the third slot moves from 99 to 198 and the
        ' spacing becomes 80 pixels.
        If (Global.Imaging.AppState.ScreenLayout.LargeScreen) Then
            firstX = firstX * 2
            secondX = secondX * 2
            thirdX = thirdX * 2
            fourthX = fourthX * 2
            fifthX = fifthX * 2
        ElseIf (Global.Imaging.AppState.ScreenLayout.SmallScreen) Then
        End If

        ' For a level k from 0 to 4, the case draws k filled icons, then the current icon, then
        ' empty icons. For example, level 2 gives filled, filled, current, empty, empty.
        Select Case (level)
            Case -1
                ' Empty.
                _graphics.DrawImage(_images.EmptyImage, firstX, y)
                _graphics.DrawImage(_images.EmptyImage, secondX, y)
                _graphics.DrawImage(_images.EmptyImage, thirdX, y)
                _graphics.DrawImage(_images.EmptyImage, fourthX, y)
                _graphics.DrawImage(_images.EmptyImage, fifthX, y)
            Case 0
                ' One.
                _graphics.DrawImage(_images.CurrentImage, firstX, y)
                _graphics.DrawImage(_images.EmptyImage, secondX, y)
                _graphics.DrawImage(_images.EmptyImage, thirdX, y)
                _graphics.DrawImage(_images.EmptyImage, fourthX, y)
                _graphics.DrawImage(_images.EmptyImage, fifthX, y)

            Case 1
                ' Two.
                _graphics.DrawImage(_images.FilledImage, firstX, y)
                _graphics.DrawImage(_images.CurrentImage, secondX, y)
                _graphics.DrawImage(_images.EmptyImage, thirdX, y)
                _graphics.DrawImage(_images.EmptyImage, fourthX, y)
                _graphics.DrawImage(_images.EmptyImage, fifthX, y)

            Case 2
                ' Three.
                _graphics.DrawImage(_images.FilledImage, firstX, y)
                _graphics.DrawImage(_images.FilledImage, secondX, y)
                _graphics.DrawImage(_images.CurrentImage, thirdX, y)
                _graphics.DrawImage(_images.EmptyImage, fourthX, y)
                _graphics.DrawImage(_images.EmptyImage, fifthX, y)

            Case 3
                ' Four.
                _graphics.DrawImage(_images.FilledImage, firstX, y)
                _graphics.DrawImage(_images.FilledImage, secondX, y)
                _graphics.DrawImage(_images.FilledImage, thirdX, y)
                _graphics.DrawImage(_images.CurrentImage, fourthX, y)
                _graphics.DrawImage(_images.EmptyImage, fifthX, y)

            Case 4
                ' Five.
                _graphics.DrawImage(_images.FilledImage, firstX, y)
                _graphics.DrawImage(_images.FilledImage, secondX, y)
                _graphics.DrawImage(_images.FilledImage, thirdX, y)
                _graphics.DrawImage(_images.FilledImage, fourthX, y)
                _graphics.DrawImage(_images.CurrentImage, fifthX, y)

            ' Level 5 has no current slot, so all five slots are filled.
            Case 5
                ' Complete.
                _graphics.DrawImage(_images.FilledImage, firstX, y)
                _graphics.DrawImage(_images.FilledImage, secondX, y)
                _graphics.DrawImage(_images.FilledImage, thirdX, y)
                _graphics.DrawImage(_images.FilledImage, fourthX, y)
                _graphics.DrawImage(_images.FilledImage, fifthX, y)

        End Select
    End Sub
#End Region

#Region " Members "
    ''' <summary>
    ''' Holds the EmptyImage, CurrentImage and FilledImage icons, which DrawGauge reads on every
    ''' call.
    ''' </summary>
    Private _images As IconSet
#End Region

End Class
End Namespace
