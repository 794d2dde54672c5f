' Stand-in for the host engine's image state flags.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcImageStateFlags
        None = 0
        MC_IMAGESTATE_HAS_ASSOCIATED_LOCATION_IMAGES = 1
        mcImageStateBuffered = 2
        mcImageStateAllFlags = 4
    End Enum
End Namespace
