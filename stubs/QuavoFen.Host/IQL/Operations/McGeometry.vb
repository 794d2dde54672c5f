' Stand-in for the engine's geometry operator on an image.
Namespace QuavoFen.IQL.Operations
    Public Class McGeometry
    End Class
End Namespace
