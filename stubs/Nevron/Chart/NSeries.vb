' Stand-in for Nevron.Chart.NSeries: a series of values of a chart (the base of bar and line series): values, x values, styles.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NSeries
        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Visible As Boolean = True
        Public ReadOnly Property Values As New NDataSeriesDouble()
        Public ReadOnly Property XValues As New NDataSeriesDouble()
        Public Property UseXValues As Boolean
        Public Property FillStyle As NFillStyle = New NColorFillStyle(Color.SteelBlue)
        Public Property BorderStyle As New NStrokeStyle()
        Public Property ShadowStyle As New NShadowStyle()
        Public Property DataLabelStyle As New NDataLabelStyle()
        Public ReadOnly Property DataLabelStyles As New Dictionary(Of Integer, NDataLabelStyle)
        Public ReadOnly Property MarkerStyles As New Dictionary(Of Integer, NMarkerStyle)
        Public Property MarkerStyle As New NMarkerStyle()
        Public Property Legend As New NLegendDataItem()
        Private ReadOnly _axes As New Dictionary(Of StandardAxis, Boolean)

        ''' <summary>Shows the series on an axis (or not): the series is scaled by the axes it shows on.</summary>
        Public Sub DisplayOnAxis(ByVal axis As StandardAxis, ByVal show As Boolean)
            _axes(axis) = show
        End Sub

        Public Function IsDisplayedOnAxis(ByVal axis As StandardAxis) As Boolean
            Dim show As Boolean
            If _axes.TryGetValue(axis, show) Then Return show
            Return axis = StandardAxis.Left OrElse axis = StandardAxis.Bottom
        End Function

        ''' <summary>The x value of the point at an index (its index without x values).</summary>
        Public Function XOf(ByVal index As Integer) As Double
            Return If(UseXValues AndAlso index < XValues.Count, XValues(index), index)
        End Function
    End Class
End Namespace
