' Stand-in for Nevron.Chart.NMarkerStyle: how a series marks a data point.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NMarkerStyle
        Public Property Visible As Boolean
        Public Property PointShape As PointShape
        Public Property FillStyle As NFillStyle = New NColorFillStyle(Color.Black)
        Public Property BorderStyle As New NStrokeStyle()
        Public Property Width As New NLength(5)
        Public Property Height As New NLength(5)
    End Class
End Namespace
