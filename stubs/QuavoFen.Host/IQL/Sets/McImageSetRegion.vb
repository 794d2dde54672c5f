' Stand-in for the engine's region of an image set: a range along each dimension.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetRegion
        Public ReadOnly Property Sections As New McImageSetSections()

        Public Function Duplicate() As McImageSetRegion
            Dim r As New McImageSetRegion()
            r.Sections.AddRange(Sections)
            Return r
        End Function

        ''' <summary>True when the region holds the position (a dimension without a section holds all).</summary>
        Public Function Contains(ByVal dimension As mcImageSetDimensions, ByVal index As Integer) As Boolean
            Dim s As McImageSetSection = Sections.FirstOrDefault(Function(x) x.Dimension = dimension)
            Return s Is Nothing OrElse (s.Start <= index AndAlso index < s.Start + s.Count)
        End Function
    End Class

    Public Class McImageSetSection
        Public Property Dimension As mcImageSetDimensions
        Public Property Start As Integer
        Public Property Count As Integer
    End Class

    Public Class McImageSetSections
        Inherits List(Of McImageSetSection)

        Public Overloads Sub Add(ByVal dimension As mcImageSetDimensions, ByVal start As Integer, ByVal count As Integer)
            Add(New McImageSetSection With {.Dimension = dimension, .Start = start, .Count = count})
        End Sub

        Public Sub RemoveAll()
            Clear()
        End Sub
    End Class
End Namespace
