' Stand-in for the host's busy state: a wait cursor and a progress meter with phases.
Namespace QuavoFen.IQL.Application
    Public Class McBusyState
        Implements IDisposable, IMcBusyState

        Public Property ShowProgressMeter As Boolean Implements IMcBusyState.ShowProgressMeter
        Public Property Progress As Integer
        Public Property Info As String = ""

        ''' <summary>Sets the progress; True means the user cancelled (never, here).</summary>
        Public Function SetProgress(ByVal value As Integer) As Boolean Implements IMcBusyState.SetProgress
            Progress = value
            Return False
        End Function

        Public Sub SetProgressInfo(ByVal text As String, ByVal allowCancel As mcProgressAllowCancel, Optional ByVal minimum As Integer = 0, Optional ByVal maximum As Integer = 100, Optional ByVal phases As Integer = 1) Implements IMcBusyState.SetProgressInfo
            Info = text
        End Sub

        Public Sub BeginPhase() Implements IMcBusyState.BeginPhase
            Progress = 0
        End Sub

        Public Sub EndPhase() Implements IMcBusyState.EndPhase
            Progress = 100
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ShowProgressMeter = False
        End Sub
    End Class
End Namespace
