' Stand-in for the host's image engine.
Namespace QuavoFen.IQL.Engine
    Public Class McEngine
    End Class
End Namespace
