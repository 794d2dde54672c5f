' Stand-in for the engine's line features: one polyline a feature, measured by its length and
' the angle from its first to its last point.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McLines
        Inherits McFeatures
        Implements IMcLines

        Protected Friend Overrides Function MeasureDefinitions() As List(Of McMeasure.Definition)
            Return New List(Of McMeasure.Definition) From {
                New McMeasure.Definition("mLnLength", "Length", "Length of the line", Function(p) Geometry.PathLength(p, False)),
                New McMeasure.Definition("mLnLengthUncalib", "Length (pixels)", "Length of the line in pixels", Function(p) Geometry.PathLength(p, False)),
                New McMeasure.Definition("mLnAngle", "Angle", "Angle of the line from its first to its last point, in degrees",
                                         Function(p) Math.Atan2(-(CDbl(p(p.Count - 1).Y) - p(0).Y), CDbl(p(p.Count - 1).X) - p(0).X) * 180 / Math.PI)}
        End Function

        Private _profiles As McLineProfiles

        ''' <summary>The intensity profiles along the lines.</summary>
        Public ReadOnly Property Profiles As McLineProfiles
            Get
                If _profiles Is Nothing Then _profiles = New McLineProfiles() With {.Lines = Me}
                Return _profiles
            End Get
        End Property

        Private Sub SetFeaturePoints2(ByVal index As Integer, ByVal points As Object) Implements IMcLines.SetFeaturePoints
            SetFeaturePoints(index, points)
        End Sub

        ''' <summary>An open polyline drawn gives a line feature of its points (a dragged line: from its first to its last handle).</summary>
        Protected Friend Overrides Function DrawnPoints(ByVal o As QuavoFen.IQL.Display.Overlays.McGraphObj) As List(Of PointF)
            Dim p As QuavoFen.IQL.Display.Overlays.McGraphObjPoly = TryCast(o, QuavoFen.IQL.Display.Overlays.McGraphObjPoly)
            If p Is Nothing OrElse p.Closed Then Return Nothing
            If p.Points.Count < 2 Then
                p.Points.Clear()
                p.Points.AddRange({p.Near, p.Far})
            End If
            Return New List(Of PointF)(p.Points)
        End Function
    End Class
End Namespace
