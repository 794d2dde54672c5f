' Stand-in for the host's log: entries go to the trace listeners.
Namespace QuavoFen.IQL.Application
    Public Class McLog
        Public Sub WriteEntry(ByVal message As String)
            System.Diagnostics.Trace.WriteLine(message, "QuavoFen")
        End Sub
    End Class
End Namespace
