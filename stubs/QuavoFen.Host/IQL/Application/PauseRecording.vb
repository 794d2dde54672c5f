' Stand-in for the host's recorder pause: commands run inside it are not recorded.
Namespace QuavoFen.IQL.Application
    Public Class PauseRecording
        Implements IDisposable

        Public Shared Property Depth As Integer

        Public Sub New(Optional ByVal command As Object = Nothing)
            Depth += 1
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Depth -= 1
        End Sub
    End Class
End Namespace
