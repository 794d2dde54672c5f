' Stand-in for the host display's rectangle graphic object.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjRect
        Inherits McGraphObj
    End Class
End Namespace
