' Stand-in for the host display's polygon/polyline graphic object.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjPoly
        Inherits McGraphObj
    End Class
End Namespace
