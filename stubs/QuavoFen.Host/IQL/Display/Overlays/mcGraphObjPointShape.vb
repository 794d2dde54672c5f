' Stand-in for the host's mcGraphObjPointShape enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjPointShape
        None = 0
    End Enum
End Namespace
