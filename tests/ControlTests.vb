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
        End Using
    End Sub

End Class
