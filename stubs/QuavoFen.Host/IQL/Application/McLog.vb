' Stand-in for the host's log: entries go to the trace listeners.
Namespace QuavoFen.IQL.Application
    Public Class McLog
        Public Sub WriteEntry(ByVal message As String)
            System.Diagnostics.Trace.WriteLine(message, "QuavoFen")
        End Sub

        ''' <summary>Writes an exception with its kind and a message.</summary>
        Public Sub WriteException(ByVal ex As Exception, Optional ByVal eventType As System.Diagnostics.TraceEventType = System.Diagnostics.TraceEventType.Error, Optional ByVal message As String = "")
            System.Diagnostics.Trace.WriteLine(eventType.ToString() & ": " & message & " " & ex.ToString(), "QuavoFen")
        End Sub
    End Class
End Namespace
