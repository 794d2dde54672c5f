' Stand-in for the engine's location in an image set as a list: a position along each dimension.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetLocations
        Inherits List(Of McImageSetLocation)

        ''' <summary>The entries of a location, one a dimension.</summary>
        Public Shared Widening Operator CType(ByVal location As McImageSetLocation) As McImageSetLocations
            Dim l As New McImageSetLocations()
            For Each d As mcImageSetDimensions In {mcImageSetDimensions.Channel, mcImageSetDimensions.ZPosition, mcImageSetDimensions.Time, mcImageSetDimensions.Site}
                l.Add(New McImageSetLocation With {.Dimension = d, .Location = location.Value(d)})
            Next
            Return l
        End Operator
    End Class
End Namespace
