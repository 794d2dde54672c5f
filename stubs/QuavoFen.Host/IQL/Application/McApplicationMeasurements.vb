' Stand-in for the application's measurement service as the host offers it: the view measurements are taken on.
Namespace QuavoFen.IQL.Application
    Public Class McApplicationMeasurements
        Public Property View As Object
    End Class
End Namespace
