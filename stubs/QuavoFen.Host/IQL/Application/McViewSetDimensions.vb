' Stand-in for the host's list of the set dimensions a view shows.
Namespace QuavoFen.IQL.Application
    Public Class McViewSetDimensions
        Inherits List(Of McDocumentViewTemplate.mcViewDimension)

        Public Sub CopyFrom(ByVal other As IEnumerable(Of McDocumentViewTemplate.mcViewDimension))
            Clear()
            If other IsNot Nothing Then AddRange(other)
        End Sub
    End Class
End Namespace
