' Stand-in for the host's mcHistWhichThreshold enumeration (the values its callers name).
Namespace QuavoFen.IQL.Engine
    Public Enum mcHistWhichThreshold
        mcBoth = 0
    End Enum
End Namespace
