' Stand-in for Nevron's scale of an axis: the range in view.
Namespace Nevron.Chart
    Public Class NAxisScale
        Private ReadOnly _axis As NAxis
        Friend Sub New(ByVal axis As NAxis)
            _axis = axis
        End Sub
        Public ReadOnly Property ViewRange As Nevron.GraphicsCore.NRange1DD
            Get
                Dim v As NRangeAxisView = TryCast(_axis.View, NRangeAxisView)
                Return If(v Is Nothing, New Nevron.GraphicsCore.NRange1DD(0, 1), v.Range)
            End Get
        End Property
    End Class
End Namespace
