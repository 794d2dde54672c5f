' Stand-in for Nevron.Chart.NChartCollection: the charts of a chart control (its cartesian chart panels).
Namespace Nevron.Chart
    Public Class NChartCollection
        Implements IEnumerable

        Private ReadOnly _panels As NPanelCollection

        Public Sub New(ByVal panels As NPanelCollection)
            _panels = panels
        End Sub

        Private ReadOnly Property Charts As List(Of NCartesianChart)
            Get
                Return _panels.OfType(Of NCartesianChart)().ToList()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Charts.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As NCartesianChart
            Get
                Return Charts(index)
            End Get
        End Property

        Public Sub Add(ByVal chart As NCartesianChart)
            _panels.Add(chart)
        End Sub

        Public Sub Clear()
            For Each c As NCartesianChart In Charts
                _panels.Remove(c)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Charts.GetEnumerator()
        End Function
    End Class
End Namespace
