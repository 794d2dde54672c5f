' Stand-in for the host's section of a region along one dimension: start and extent (-1 for the
' whole dimension) or a list of locations (Discontinuous: indices or ranges).
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSection
        Public Property Location As Integer
        Public Property Extent As Integer = -1
        Public Property Discontinuous As Object
        ''' <summary>The length of the dimension in the set that owns the region.</summary>
        Public Property DimensionLength As Func(Of Integer) = Function() 0

        ''' <summary>The locations of the section, in order: its list, its range, or the whole dimension.</summary>
        Public Sub GetLocations(ByRef locations As Object)
            Dim list As New List(Of Integer)
            If TypeOf Discontinuous Is QuavoFen.IQL.ObjectManager.LONGRANGE() Then
                For Each r As QuavoFen.IQL.ObjectManager.LONGRANGE In CType(Discontinuous, QuavoFen.IQL.ObjectManager.LONGRANGE())
                    For i As Integer = r.start To r.end
                        list.Add(i)
                    Next
                Next
            ElseIf TypeOf Discontinuous Is IEnumerable Then
                For Each i As Object In CType(Discontinuous, IEnumerable)
                    list.Add(CInt(i))
                Next
            ElseIf Extent < 0 Then
                list.AddRange(Enumerable.Range(0, DimensionLength.Invoke()))
            Else
                list.AddRange(Enumerable.Range(Location, Extent))
            End If
            locations = list.Distinct().OrderBy(Function(i) i).ToArray()
        End Sub

        Public Sub CopyFrom(ByVal other As McImageSetSection)
            Location = other.Location
            Extent = other.Extent
            Discontinuous = other.Discontinuous
        End Sub
    End Class
End Namespace
