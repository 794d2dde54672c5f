' Stand-in for the display's rectangle object.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjRect
        Inherits McGraphObj
    End Class
End Namespace
