' Stand-in for the host's panel locations.
Namespace QuavoFen.IQL.Application
    Public Enum mcPanelLocation
        mcPanelLocationFloating = 0
        mcPanelLocationRight = 1
    End Enum
End Namespace
