' Stand-in for the host's quick image types.
Namespace QuavoFen.IQL.Engine
    Public Enum mcImageQuickTypes
        mcIQTGray = 0
        mcIQTColor = 1
    End Enum
End Namespace
