' Stand-in for the host's image-set interface.
Namespace QuavoFen.IQL.Sets
    Public Interface IMcImageSet
        Function GetDimensionLength(ByVal dimension As mcImageSetDimensions, ByVal location As McImageSetLocations) As Integer
        Function GetSourceAtLocation(ByVal location As McImageSetLocations, Optional ByVal match As mcImageSetLocationMatchTypes = mcImageSetLocationMatchTypes.mcMatchInBounds) As McImageSetSource
        Function IsImageASetMember(ByVal image As QuavoFen.IQL.Engine.McImage) As mcImageSetImageMembershipTypes
    End Interface
End Namespace
