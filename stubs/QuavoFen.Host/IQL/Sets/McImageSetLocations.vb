' Stand-in for the host's location vector of an image set: one position per dimension.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetLocations
        Implements IMcImageSetLocations

        Private ReadOnly _items As New List(Of McImageSetLocation)

        ''' <summary>The position along a dimension; a dimension not yet held is added at 0.</summary>
        Default Public ReadOnly Property Item(ByVal dimension As mcImageSetDimensions) As McImageSetLocation
            Get
                Dim l As McImageSetLocation = _items.FirstOrDefault(Function(x) x.Dimension = dimension)
                If l Is Nothing Then
                    l = New McImageSetLocation(dimension, 0)
                    _items.Add(l)
                End If
                Return l
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Sub Add(ByVal dimension As mcImageSetDimensions, ByVal location As Integer)
            Item(dimension).Location = location
        End Sub

        Public Sub RemoveAll()
            _items.Clear()
        End Sub

        Public Function Copy() As McImageSetLocations
            Dim c As New McImageSetLocationsClass()
            For Each l As McImageSetLocation In _items
                c.Add(l.Dimension, l.Location)
            Next
            Return c
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.ToList().GetEnumerator()
        End Function

        ''' <summary>Takes every position of another location vector.</summary>
        Public Sub CopyFrom(ByVal other As IMcImageSetLocations)
            For Each l As McImageSetLocation In other
                Add(l.Dimension, l.Location)
            Next
        End Sub
    End Class
End Namespace
