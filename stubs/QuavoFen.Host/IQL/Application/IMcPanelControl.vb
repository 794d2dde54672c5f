' Stand-in for the host's interface of a control shown in the panels.
Namespace QuavoFen.IQL.Application
    Public Interface IMcPanelControl
        ReadOnly Property ControlKey As String
    End Interface
End Namespace
