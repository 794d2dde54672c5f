' Stand-in for the host's mcToolLevel enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcToolLevel
        Normal = 0
    End Enum
End Namespace
