' Stand-in for Nevron.Chart.NDataLabelStyle: how a series labels its data points.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NDataLabelStyle
        Public Property Visible As Boolean = True
        Public Property Format As String = "<value>"
        Public Property TextStyle As New NTextStyle()
        Public Property ArrowStrokeStyle As New NStrokeStyle()
        Public Property ArrowLength As New NLength(0)
    End Class
End Namespace
