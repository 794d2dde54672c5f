' Stand-in for the engine's pixel memory interface.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcPixelBuffer
        Function GetBufferStatus(ByVal frame As Integer) As mcPixelBufferStatusFlags
    End Interface
End Namespace
