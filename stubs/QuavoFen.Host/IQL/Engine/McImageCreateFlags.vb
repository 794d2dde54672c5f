' Stand-in for the engine's image creation flags.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum McImageCreateFlags
        mciTypeDefault = 0
        mcImageCreateDefault = 0
        mcImageDestWeak = 1
        mcImageDestTemporary = 2
    End Enum
End Namespace
