' Stand-in for the host's busy state: a wait cursor and a progress meter with phases.
Namespace QuavoFen.IQL.Application
    Public Class McBusyState
        Implements IDisposable

        Public Property ShowProgressMeter As Boolean
        Public Property Progress As Integer
        Public Property Info As String = ""

        ''' <summary>Sets the progress; True means the user cancelled (never, here).</summary>
        Public Function SetProgress(ByVal value As Integer) As Boolean
            Progress = value
            Return False
        End Function

        Public Sub SetProgressInfo(ByVal text As String, ByVal allowCancel As mcProgressAllowCancel, Optional ByVal minimum As Integer = 0, Optional ByVal maximum As Integer = 100, Optional ByVal phases As Integer = 1)
            Info = text
        End Sub

        Public Sub BeginPhase()
            Progress = 0
        End Sub

        Public Sub EndPhase()
            Progress = 100
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ShowProgressMeter = False
        End Sub
    End Class
End Namespace
