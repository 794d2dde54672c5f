' Stand-in for the host's mcSetFromMaskMethod enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcSetFromMaskMethod
        mcSetFromMaskApproximateBoundary = 0
        mcSetFromMaskCalipersBoundary = 1
        mcSetFromMaskFirstPixel = 2
        mcSetFromMaskMajorAxis = 3
        mcSetFromMask_AddBlobsSeparately = 4
        mcsfmSetFeatures = 5
    End Enum
End Namespace
