' Stand-in for Nevron.Chart.NCartesianChart.
Namespace Nevron.Chart
    Public Class NCartesianChart
        Public Property Dock As System.Windows.Forms.DockStyle
        Public Property BoundsMode As BoundsMode
        Public Property ContentAlignment As System.Drawing.ContentAlignment
        Public Property Size As Nevron.GraphicsCore.NSizeL
        Public Property Visible As Boolean = True
        Public ReadOnly Property Series As New NSeriesCollection()
        Private ReadOnly _axes As New Dictionary(Of StandardAxis, NAxis)
        Private ReadOnly _walls As New Dictionary(Of ChartWallType, NChartWall)

        Public ReadOnly Property Axis(ByVal which As StandardAxis) As NAxis
            Get
                If Not _axes.ContainsKey(which) Then _axes(which) = New NAxis()
                Return _axes(which)
            End Get
        End Property

        Public ReadOnly Property Wall(ByVal which As ChartWallType) As NChartWall
            Get
                If Not _walls.ContainsKey(which) Then _walls(which) = New NChartWall()
                Return _walls(which)
            End Get
        End Property
    End Class
End Namespace
