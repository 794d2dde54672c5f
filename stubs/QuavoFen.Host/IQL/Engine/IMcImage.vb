' Stand-in for the host engine's image interface.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcImage
        Property ActiveFrameIndex As Integer
        ReadOnly Property Properties As McProperties
        Property SpatialCalibration As Calibrations.McSpatialCalib
    End Interface
End Namespace
