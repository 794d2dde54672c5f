' Stand-in for Nevron.Chart.NLineSeries: a series drawn as a line through its points.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NLineSeries
        Inherits NSeries
    End Class
End Namespace
