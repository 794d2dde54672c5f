' Stand-in for the host's busy-state interface: the progress meter and its phases.
Namespace QuavoFen.IQL.Application
    Public Interface IMcBusyState
        Property ShowProgressMeter As Boolean
        Function SetProgress(ByVal value As Integer) As Boolean
        Sub SetProgressInfo(ByVal text As String, ByVal allowCancel As mcProgressAllowCancel, Optional ByVal minimum As Integer = 0, Optional ByVal maximum As Integer = 100, Optional ByVal phases As Integer = 1)
        Sub BeginPhase()
        Sub EndPhase()
    End Interface
End Namespace
