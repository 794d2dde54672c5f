' Stand-in for the host's section of a region along one dimension: start, extent (-1 all) or a list.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSection
        Public Property Location As Integer
        Public Property Extent As Integer = -1
        Public Property Discontinuous As Object

        ''' <summary>The locations of the section: its list, its range, or -1 for all.</summary>
        Public Sub GetLocations(ByRef locations As Object)
            If Discontinuous IsNot Nothing Then
                locations = Discontinuous
            ElseIf Extent < 0 Then
                locations = -1
            Else
                locations = Enumerable.Range(Location, Extent).ToArray()
            End If
        End Sub
    End Class
End Namespace
