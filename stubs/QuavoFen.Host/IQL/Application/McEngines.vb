' Stand-in for the host's engines: the flag that high-demand processing (a live preview) runs.
Namespace QuavoFen.IQL.Application
    Public Class McEngines
        Public Property HighDemandProcessingIsRunning As Boolean
    End Class
End Namespace
