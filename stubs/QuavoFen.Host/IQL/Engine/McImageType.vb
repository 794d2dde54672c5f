' Stand-in for the host engine's pixel type of an image.
Namespace QuavoFen.IQL.Engine
    Public Class McImageType
    End Class
End Namespace
