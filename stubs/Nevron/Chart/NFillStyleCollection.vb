' Stand-in for Nevron's fill styles of single data points (by index).
Namespace Nevron.Chart
    Public Class NFillStyleCollection
        Inherits Dictionary(Of Integer, Nevron.GraphicsCore.NFillStyle)
    End Class
End Namespace
