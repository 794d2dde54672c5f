' Stand-in for Nevron.Chart.NAxisScale: the scale of an axis as last drawn.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NAxisScale
        ''' <summary>The range of values the axis shows.</summary>
        Public Property ViewRange As New NRange1DD(0, 1)
    End Class
End Namespace
