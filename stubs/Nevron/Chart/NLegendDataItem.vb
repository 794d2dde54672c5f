' Stand-in for Nevron.Chart.NLegendDataItem: how a series shows in the legend.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NLegendDataItem
        Public Property TextStyle As New NTextStyle()
        Public Property Mode As Integer
    End Class
End Namespace
