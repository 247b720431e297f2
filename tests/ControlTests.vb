Imports Linkage
Imports ImageStrip

' Drawing under Mono is not safe on two threads at once: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The two controls that no screen of the program holds, through their own public calls.
''' </summary>
Public Class ControlTests

    Private Shared Sub RaiseMouse(ByVal control As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer)
        Dim raise As Reflection.MethodInfo = GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(MouseEventArgs)}, Nothing)
        raise.Invoke(control, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub LinkageControlBuildsItsPiecesAppliesAPatternAndReportsTheMatch()
        Using control As New LinkageControl()
            control.Size = New Size(400, 300)
            ' Two squares of 40, each centred on its offset.
            control.BuildChain({2, 20, 20, 4, 0, 0, 40, 0, 40, 40, 0, 40, 20, 20, 4, 0, 0, 40, 0, 40, 40, 0, 40})
            Dim picture As New Bitmap(8, 8)
            control.SetPattern(40, picture, "100 0 0 1 1", "60 1 1 -1 1")
            Assert.Equal(2, control.GetPatternCount())
            Dim reported As Integer = -1
            AddHandler control.LinkSelected, Sub(index) reported = index
            control.ApplyPattern(0)
            RaiseMouse(control, "OnMouseUp", 0, 0)
            Assert.Equal(0, reported)
            ' The layout mirrored as a whole measures its angles as 0 and still matches the first.
            control.SetPattern(40, New Bitmap(8, 8), "100 0 0 1 1", "100 0 0 -1 -1")
            control.ApplyPattern(1)
            RaiseMouse(control, "OnMouseUp", 0, 0)
            Assert.Equal(0, reported)
        End Using
    End Sub

    <Fact>
    Public Sub LinkageControlKeepsAPointLevelWithThePivotOnItsSide()
        Using control As New LinkageControl()
            control.Size = New Size(400, 300)
            ' A diamond whose side corners lie level with its pivot.
            control.BuildChain({1, 20, 20, 4, 20, 0, 40, 20, 20, 40, 0, 20})
            Dim unit As Object = CType(GetType(LinkageControl).GetField("_joints", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(control), Array).GetValue(0)
            Dim points() As Point = CType(unit.GetType().GetField("_points").GetValue(unit), Point())
            Assert.InRange(points.Max(Function(p) p.X) - points.Min(Function(p) p.X), 145, 155)
        End Using
    End Sub

    <Fact>
    Public Sub ImageStripControlAddsSlotsAndReportsThePressedOne()
        Using strip As New ImageStripControl()
            strip.Size = New Size(300, 60)
            For slot As Integer = 1 To 3
                strip.AddSlot(New Bitmap(16, 16), 0.5)
            Next
            strip.CreateControl()
            strip.Refresh()
            Dim pressed As Integer = -1
            AddHandler strip.SelectionChanged, Sub(index) pressed = index
            RaiseMouse(strip, "OnMouseDown", 250, 30)
            Assert.Equal(2, pressed)
            ' The two pixels right of the last of three 100-pixel buttons hold no button.
            strip.Width = 302
            RaiseMouse(strip, "OnMouseDown", 301, 30)
            Assert.Equal(2, pressed)
        End Using
    End Sub

    <Fact>
    Public Sub ControlsDrawMagentaClearAndTakeAnySize()
        Using strip As New ImageStripControl(), letters As New LetterGrid.LetterGridControl()
            strip.Size = New Size(100, 60)
            strip.AddSlot(MainWindow.Magenta(New Size(16, 16)), 1)
            Assert.NotEqual(Color.Magenta.ToArgb(), MainWindow.Shot(strip).GetPixel(50, 30).ToArgb())
            strip.Height = 0
            letters.Size = New Size(5, 2)
            Using linkage As New LinkageControl()
                linkage.Size = New Size(100, 100)
                linkage.Height = 0
            End Using
        End Using
    End Sub

End Class
