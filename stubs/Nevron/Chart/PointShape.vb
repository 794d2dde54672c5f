' Stand-in for Nevron.Chart.PointShape: the shapes of a marker.
Namespace Nevron.Chart
    Public Enum PointShape
        Bar
        Cylinder
        Cone
        Triangle
        Ellipse
        Cross
        Star
    End Enum
End Namespace
