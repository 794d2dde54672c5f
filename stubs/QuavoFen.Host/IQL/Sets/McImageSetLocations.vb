' Stand-in for the host's McImageSetLocations: the index of a location along each dimension given.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetLocations
        Inherits Dictionary(Of mcImageSetDimensions, Integer)

        ''' <summary>The same position as a location of a set.</summary>
        Public Function ToLocation() As McImageSetLocation
            Dim l As New McImageSetLocation()
            For Each kv As KeyValuePair(Of mcImageSetDimensions, Integer) In Me
                l.Value(kv.Key) = kv.Value
            Next
            Return l
        End Function

        ''' <summary>The position of a location of a set along each dimension.</summary>
        Public Shared Widening Operator CType(ByVal location As McImageSetLocation) As McImageSetLocations
            Dim l As New McImageSetLocations()
            For Each d As mcImageSetDimensions In {mcImageSetDimensions.Channel, mcImageSetDimensions.ZPosition, mcImageSetDimensions.Time, mcImageSetDimensions.Site}
                l(d) = location.Value(d)
            Next
            Return l
        End Operator
    End Class
End Namespace
