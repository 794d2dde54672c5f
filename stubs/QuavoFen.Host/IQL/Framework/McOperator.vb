' Stand-in for the engine's operator base: an object attached to an image.
Namespace QuavoFen.IQL.Framework
    Public Class McOperator

    End Class
End Namespace
