' Stand-in for the display's point object (a marker at one position).
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjPoint
        Inherits McGraphObj
        ''' <summary>The marker drawn at the point.</summary>
        Public Property Shape As mcGraphObjPointShape
    End Class
End Namespace
