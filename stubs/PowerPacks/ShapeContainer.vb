' Stand-in for the PowerPacks shape container: a control over its parent that draws its shapes and
' covers only where a visible shape is (elsewhere the controls beneath get the mouse); with no
' visible shape it is hidden, as Mono draws it over the whole parent whatever its region.
Namespace Microsoft.VisualBasic.PowerPacks
    Public Class ShapeContainer
        Inherits UserControl

        Public ReadOnly Property Shapes As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
            UpdateShapes()
        End Sub

        ''' <summary>Covers the visible shapes' area and redraws them.</summary>
        Friend Sub UpdateShapes()
            Dim region As New Region(Rectangle.Empty)
            For Each s As Shape In Shapes
                If s.Visible Then region.Union(s.GetBounds())
            Next
            Me.Region = region
            Visible = Shapes.Any(Function(s) s.Visible)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                If s.Visible Then s.Draw(e.Graphics)
            Next
        End Sub
    End Class
End Namespace
