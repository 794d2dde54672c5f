' Stand-in for the host display's graphic object: its geometry.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObj
        Public Property Selected As Boolean
    End Class
End Namespace
