' Stand-in for Nevron.Chart.NBackgroundStyle: the background of a chart control.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NBackgroundStyle
        Public Property FillStyle As NFillStyle
    End Class
End Namespace
