' Stand-in for Nevron.Chart.NAxisStripe: a band of an axis between two values, drawn on the walls.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NAxisStripe
        Inherits NScaleGridStyle

        Public Sub New(ByVal from As Double, ByVal [to] As Double)
            Me.From = from
            Me.To = [to]
            SetShowAtWall(ChartWallType.Back, True)
        End Sub

        Public Property From As Double
        Public Property [To] As Double
        Public Property FillStyle As NFillStyle = New NColorFillStyle(Color.FromArgb(60, Color.Blue))
    End Class
End Namespace
