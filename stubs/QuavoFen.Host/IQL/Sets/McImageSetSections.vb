' Stand-in for the host's sections of a region, one per dimension.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSections
        Private ReadOnly _items As New Dictionary(Of mcImageSetDimensions, McImageSetSection)

        Default Public ReadOnly Property Item(ByVal dimension As mcImageSetDimensions) As McImageSetSection
            Get
                If Not _items.ContainsKey(dimension) Then _items(dimension) = New McImageSetSection()
                Return _items(dimension)
            End Get
        End Property
    End Class
End Namespace
