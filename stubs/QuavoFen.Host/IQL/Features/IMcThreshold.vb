' Stand-in for the engine's threshold interface: the phase found and the intensity range.
Namespace QuavoFen.IQL.Features
    Public Interface IMcThreshold
        Property AutoFindPhase As mcFindPhase
        Property IntensityRange(Optional ByVal index As Integer = -1) As Object
    End Interface
End Namespace
