' Stand-in for Nevron.Chart.NScaleGridStyle: the grid lines a scale draws on the walls.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NScaleGridStyle
        Private ReadOnly _walls As New HashSet(Of ChartWallType)

        ''' <summary>
        ''' Never drawn here, while Nevron strokes grid lines with it.
        ''' </summary>
        Public Property LineStyle As New NStrokeStyle() With {.Color = Color.LightGray}

        Public Sub SetShowAtWall(ByVal wall As ChartWallType, ByVal show As Boolean)
            If show Then _walls.Add(wall) Else _walls.Remove(wall)
        End Sub

        Public Function GetShowAtWall(ByVal wall As ChartWallType) As Boolean
            Return _walls.Contains(wall)
        End Function
    End Class
End Namespace
