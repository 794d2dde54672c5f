' Stand-in for Nevron.Chart.NRangeAxisView: an axis view of a fixed range.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NRangeAxisView
        Inherits NAxisView

        Public Sub New()
        End Sub

        Public Sub New(ByVal range As NRange1DD)
            Me.Range = range
        End Sub

        Public Property Range As New NRange1DD(0, 1)
        ''' <summary>A view of the range (rounding to ticks is the chart's; the stand-in keeps the range).</summary>
        Public Sub New(ByVal range As NRange1DD, ByVal roundToTickMin As Boolean, ByVal roundToTickMax As Boolean)
            Me.Range = range
        End Sub
    End Class
End Namespace
