' Stand-in for the application's measurement service as the host offers it: the view measurements are taken on.
Namespace QuavoFen.IQL.Application
    Public Class McApplicationMeasurements
        Public Property View As Object
        ''' <summary>The measurement data of the active document (made when asked and none is there); Nothing without the measurement add-in.</summary>
        Public Function Data(ByVal create As Boolean) As Object
            Return DataProvider?.Invoke(create)
        End Function

        ''' <summary>How the measurement add-in hands out its data (set by it when it connects).</summary>
        Public Property DataProvider As Func(Of Boolean, Object)
    End Class
End Namespace
