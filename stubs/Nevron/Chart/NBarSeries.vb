' Stand-in for Nevron.Chart.NBarSeries: a series drawn as bars, stacked on the series before it or standing alone.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NBarSeries
        Inherits NSeries

        Public Property MultiBarMode As MultiBarMode
        Public Property WidthPercent As Double = 70
        Public Property BarWidth As New NLength(10, NGraphicsUnit.Pixel)
        Public Property BarShape As BarShape
        Public Property BarDepth As NLength
        Public Property DepthPercent As Double = 50
        ''' <summary>Fill styles of single bars (by index); the others take FillStyle.</summary>
        Public ReadOnly Property FillStyles As New NFillStyleCollection()
    End Class
End Namespace
