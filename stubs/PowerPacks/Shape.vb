' Stand-in for the PowerPacks shape: a shape drawn by the ShapeContainer it is in.
Namespace Microsoft.VisualBasic.PowerPacks
    Public MustInherit Class Shape
        Private _visible As Boolean = True

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Parent As ShapeContainer

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        ''' <summary>Puts the shape, and its container, in front of the container's other controls.</summary>
        Public Sub BringToFront()
            If Parent Is Nothing Then Return
            Parent.Shapes.Remove(Me)
            Parent.Shapes.Add(Me)
            Parent.BringToFront()
        End Sub

        Protected Sub Changed()
            If Parent IsNot Nothing Then Parent.UpdateShapes()
        End Sub

        ''' <summary>The container area the shape covers.</summary>
        Public MustOverride Function GetBounds() As Rectangle
        Public MustOverride Sub Draw(ByVal g As Graphics)
    End Class
End Namespace
