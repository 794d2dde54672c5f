' Stand-in for the host's sections of a region, one per dimension.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSections
        Private ReadOnly _items As New Dictionary(Of mcImageSetDimensions, McImageSetSection)
        Private ReadOnly _owner As McImageSet

        Public Sub New(Optional ByVal owner As McImageSet = Nothing)
            _owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal dimension As mcImageSetDimensions) As McImageSetSection
            Get
                If Not _items.ContainsKey(dimension) Then Add(dimension, 0, -1)
                Return _items(dimension)
            End Get
        End Property

        Public Sub RemoveAll()
            _items.Clear()
        End Sub

        Public Sub Add(ByVal dimension As mcImageSetDimensions, ByVal location As Integer, ByVal extent As Integer)
            Dim s As New McImageSetSection With {.Location = location, .Extent = extent}
            If _owner IsNot Nothing Then s.DimensionLength = Function() _owner.GetDimensionLength(dimension, _owner.GetCurrentLocation())
            _items(dimension) = s
        End Sub
    End Class
End Namespace
