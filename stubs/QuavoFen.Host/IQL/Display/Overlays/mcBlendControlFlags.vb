' Stand-in for the host's mcBlendControlFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcBlendControlFlags
        mcBlendControl_Aoi = 1
        mcBlendControl_UseAlphaChannel = 2
    End Enum
End Namespace
