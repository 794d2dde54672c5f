' Stand-in for the display's circle object (an ellipse of equal axes).
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjCircle
        Inherits McGraphObjEllipse
    End Class
End Namespace
