' Stand-in for the host's region of an image set: a section per dimension.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetRegion
        Public ReadOnly Property Sections As New McImageSetSections()

        Public Function Duplicate() As McImageSetRegion
            Dim r As New McImageSetRegion()
            For d As Integer = 0 To 7
                Dim s As McImageSetSection = Sections(CType(d, mcImageSetDimensions))
                With r.Sections(CType(d, mcImageSetDimensions))
                    .Location = s.Location
                    .Extent = s.Extent
                    .Discontinuous = s.Discontinuous
                End With
            Next
            Return r
        End Function
    End Class
End Namespace
