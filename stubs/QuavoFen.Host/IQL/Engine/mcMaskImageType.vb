' Stand-in for the host's mcMaskImageType enumeration (the values its callers name).
Namespace QuavoFen.IQL.Engine
    Public Enum mcMaskImageType
        mcMaskImageSourceWhiteOnBlack = 0
    End Enum
End Namespace
