' Stand-in for the engine's vectors of thinned lines: the points of each line.
Namespace QuavoFen.IQL.Filters.Volume
    Public Class McVectors3D
        Friend ReadOnly Lines As New List(Of QuavoFen.IQL.ObjectManager.DOUBLEPOINT3D())

        Public ReadOnly Property VectorsCount As Integer
            Get
                Return Lines.Count
            End Get
        End Property

        ''' <summary>The points of a line (x, y, z), or the one point of a line of one pixel.</summary>
        Public ReadOnly Property VectorPoints(ByVal index As Integer) As Object
            Get
                Dim l As QuavoFen.IQL.ObjectManager.DOUBLEPOINT3D() = Lines(index)
                If l.Length = 1 Then Return l(0)
                Return l
            End Get
        End Property
    End Class
End Namespace
