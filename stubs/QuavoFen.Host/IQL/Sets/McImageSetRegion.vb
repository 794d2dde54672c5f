' Stand-in for the host's region of an image set: a section per dimension.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetRegion
        Private ReadOnly _owner As McImageSet

        Public Sub New(Optional ByVal owner As McImageSet = Nothing)
            _owner = owner
            Sections = New McImageSetSections(owner)
        End Sub

        Public ReadOnly Property Sections As McImageSetSections

        Public Function Duplicate() As McImageSetRegion
            Dim r As New McImageSetRegion(_owner)
            For d As Integer = 0 To McImageSet.DimensionCount - 1
                r.Sections(CType(d, mcImageSetDimensions)).CopyFrom(Sections(CType(d, mcImageSetDimensions)))
            Next
            Return r
        End Function
    End Class
End Namespace
