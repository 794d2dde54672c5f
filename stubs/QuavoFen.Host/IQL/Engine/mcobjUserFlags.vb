' Stand-in for an engine object's user flags.
Namespace QuavoFen.IQL.Engine
    Public Enum mcobjUserFlags
        mcobjUserFlagTempProcessing = 1
    End Enum
End Namespace
