' Stand-in for the host engine's extended image interface: the state of the image's frames.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcImage2
        Inherits IMcImage
        Function ImageState(ByVal frame As Integer) As mcImageStateFlags
        Function CreateRegionAccess2(ByVal roi As Object, ByVal channel As Integer, ByVal frame As Integer, ByVal bounds As Integer(), ByVal sizeRatio As Double, ByVal flags As Integer, ByVal mode As mcRegionAccessMode) As IMcRegionAccess2
    End Interface
End Namespace
