' Stand-in for the host's kinds of docked controls.
Namespace QuavoFen.IQL.Application
    Public Enum mcControlType
        mcPanelControl = 0
    End Enum
End Namespace
