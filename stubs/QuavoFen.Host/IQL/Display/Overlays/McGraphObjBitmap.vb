' Stand-in for the host display's bitmap (mask) graphic object.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjBitmap
        Inherits McGraphObj
    End Class
End Namespace
