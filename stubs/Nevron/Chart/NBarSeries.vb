' Stand-in for Nevron.Chart.NBarSeries.
Namespace Nevron.Chart
    Public Class NBarSeries
        Public Property BarShape As BarShape
        Public Property BarWidth As Nevron.GraphicsCore.NLength
        Public Property BarDepth As Nevron.GraphicsCore.NLength
        Public Property WidthPercent As Single = 70
        Public Property DepthPercent As Single = 50
        Public ReadOnly Property BorderStyle As New Nevron.GraphicsCore.NStrokeStyle()
        Public ReadOnly Property DataLabelStyle As New NDataLabelStyle()
        Public Property FillStyle As Nevron.GraphicsCore.NFillStyle
        ''' <summary>Fill styles of single bars (by index); the others take FillStyle.</summary>
        Public ReadOnly Property FillStyles As New NFillStyleCollection()
        Public Property UseXValues As Boolean
        Public ReadOnly Property Values As New NDataSeriesDouble()
        Public ReadOnly Property XValues As New NDataSeriesDouble()
    End Class
End Namespace
