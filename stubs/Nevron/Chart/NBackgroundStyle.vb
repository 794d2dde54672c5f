' Stand-in for Nevron's background of a chart control.
Namespace Nevron.Chart
    Public Class NBackgroundStyle
        Public Property FillStyle As Nevron.GraphicsCore.NFillStyle
    End Class
End Namespace
