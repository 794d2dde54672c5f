' Stand-in for the display's point object (a marker at one position).
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjPoint
        Inherits McGraphObj
    End Class
End Namespace
