' Stand-in for Nevron.Chart.NAxisValueAnchor: the place at a value of an axis that a callout points to.
Namespace Nevron.Chart
    Public Class NAxisValueAnchor
        Public Sub New(ByVal axis As NAxis, ByVal mode As AxisValueAnchorMode, ByVal value As Double)
            Me.Axis = axis
            Me.Mode = mode
            Me.Value = value
        End Sub

        Public ReadOnly Property Axis As NAxis
        Public ReadOnly Property Mode As AxisValueAnchorMode
        Public ReadOnly Property Value As Double
    End Class
End Namespace
