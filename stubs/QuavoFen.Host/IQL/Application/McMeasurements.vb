' Stand-in for the host's measurements service: the view whose image the measurement tools work on.
Namespace QuavoFen.IQL.Application
    Public Class McMeasurements
        Public Property View As Object
    End Class
End Namespace
