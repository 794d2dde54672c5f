' Stand-in for the host's McImageSetLocation: a position in an image set (an index per dimension).
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetLocation
        Private ReadOnly _values As New Dictionary(Of mcImageSetDimensions, Integer)

        ''' <summary>The index along a dimension (0 where it is not set).</summary>
        Public Property Value(ByVal dimension As mcImageSetDimensions) As Integer
            Get
                Dim v As Integer
                _values.TryGetValue(dimension, v)
                Return v
            End Get
            Set(ByVal v As Integer)
                _values(dimension) = v
            End Set
        End Property

        ''' <summary>The location along one dimension only.</summary>
        Default Public ReadOnly Property Item(ByVal dimension As mcImageSetDimensions) As McImageSetLocation
            Get
                Dim l As New McImageSetLocation()
                l.Value(dimension) = Value(dimension)
                Return l
            End Get
        End Property

        ''' <summary>True when both give the same index along every dimension but the one left out.</summary>
        Public Function Matches(ByVal other As McImageSetLocation, Optional ByVal except As mcImageSetDimensions? = Nothing) As Boolean
            For Each d As mcImageSetDimensions In [Enum].GetValues(GetType(mcImageSetDimensions))
                If (Not except.HasValue OrElse d <> except.Value) AndAlso Value(d) <> other.Value(d) Then Return False
            Next
            Return True
        End Function

        ''' <summary>As an entry of a McImageSetLocations: the dimension and the position along it.</summary>
        Public Property Dimension As mcImageSetDimensions
        Public Property Location As Integer

        ''' <summary>An entry of a McImageSetLocations as a dimension and position.</summary>
        Public Shared Widening Operator CType(ByVal entry As KeyValuePair(Of mcImageSetDimensions, Integer)) As McImageSetLocation
            Return New McImageSetLocation With {.Dimension = entry.Key, .Location = entry.Value}
        End Operator
    End Class
End Namespace
