' Stand-in for the state of a frame's pixel memory.
Namespace QuavoFen.IQL.Engine
    <Flags()>
    Public Enum mcPixelBufferStatusFlags
        mcPixelBufferStatusPresent = 1
        mcPixelBufferStatusDiscarded = 2
    End Enum
End Namespace
