Namespace Linkage
    Partial Public Class LinkageControl

        ''' <summary>
        ''' The area the unit covers as drawn, its outline included.
        ''' </summary>
        Private Sub UpdateJointBounds(ByVal unit As Joint)
            Dim left As Integer = unit._points.Min(Function(p) p.X)
            Dim top As Integer = unit._points.Min(Function(p) p.Y)
            _activeBounds = Rectangle.FromLTRB(left - 1, top - 1, unit._points.Max(Function(p) p.X) + 2, unit._points.Max(Function(p) p.Y) + 2)
        End Sub

    End Class
End Namespace
