' Stand-in for the polygon tool's auto-trace helper: how tracing starts.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McAutoTrace
        Private ReadOnly _control As New Dictionary(Of Integer, Integer)

        Public Property TraceControl(ByVal which As mcAutoTraceTraceControl) As mcAutoTraceTraceControl
            Get
                Dim v As Integer = 0
                _control.TryGetValue(CInt(which), v)
                Return CType(v, mcAutoTraceTraceControl)
            End Get
            Set(ByVal value As mcAutoTraceTraceControl)
                _control(CInt(which)) = CInt(value)
            End Set
        End Property
    End Class
End Namespace
