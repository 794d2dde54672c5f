' Stand-in for the kinds of extended look-up table.
Namespace QuavoFen.IQL.Engine
    Public Enum mcExtendedLUTType
        mcExtendedLutGlobalScaling = 0
    End Enum
End Namespace
