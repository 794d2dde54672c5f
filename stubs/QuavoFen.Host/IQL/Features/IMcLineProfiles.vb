' Stand-in for the engine's line profiles interface.
Namespace QuavoFen.IQL.Features
    Public Interface IMcLineProfiles
        ''' <summary>The width across the line that each sample averages.</summary>
        Property VirtualWidth As Double
    End Interface
End Namespace
