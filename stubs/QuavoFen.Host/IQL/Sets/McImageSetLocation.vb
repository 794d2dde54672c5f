' Stand-in for the host's position along one dimension of an image set.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetLocation
        Public Property Dimension As mcImageSetDimensions
        Public Property Location As Integer

        Public Sub New(ByVal dimension As mcImageSetDimensions, ByVal location As Integer)
            Me.Dimension = dimension
            Me.Location = location
        End Sub

        Private ReadOnly _values As New Dictionary(Of mcImageSetDimensions, Integer)

        ''' <summary>A location given whole, an index per dimension (Value).</summary>
        Public Sub New()
        End Sub

        ''' <summary>The index along a dimension of a location given whole (the position along its own dimension otherwise).</summary>
        Public Property Value(ByVal dimension As mcImageSetDimensions) As Integer
            Get
                If _values.ContainsKey(dimension) Then Return _values(dimension)
                Return If(dimension = Me.Dimension, Location, 0)
            End Get
            Set(ByVal v As Integer)
                _values(dimension) = v
            End Set
        End Property
    End Class
End Namespace
