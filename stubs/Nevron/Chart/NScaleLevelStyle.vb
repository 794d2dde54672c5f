' Stand-in for Nevron's style of a part of a scale (labels, ticks, ruler, title).
Namespace Nevron.Chart
    Public Class NScaleLevelStyle
        Public Property Offset As Nevron.GraphicsCore.NLength
        Public Property Length As Nevron.GraphicsCore.NLength
        Public Property Visible As Boolean = True
        Public ReadOnly Property TextStyle As New Nevron.GraphicsCore.NTextStyle()
        Public ReadOnly Property LineStyle As New Nevron.GraphicsCore.NStrokeStyle()
        Public ReadOnly Property BorderStyle As New Nevron.GraphicsCore.NStrokeStyle()
        Private ReadOnly _walls As New Dictionary(Of ChartWallType, Boolean)
        Public Sub SetShowAtWall(ByVal wall As ChartWallType, ByVal show As Boolean)
            _walls(wall) = show
        End Sub
    End Class
End Namespace
