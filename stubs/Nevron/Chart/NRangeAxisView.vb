' Stand-in for Nevron's axis view of a fixed range.
Namespace Nevron.Chart
    Public Class NRangeAxisView
        Inherits NAxisView
        Public ReadOnly Property Range As Nevron.GraphicsCore.NRange1DD
        Public Sub New(ByVal range As Nevron.GraphicsCore.NRange1DD, ByVal roundToTickMin As Boolean, ByVal roundToTickMax As Boolean)
            Me.Range = range
        End Sub
    End Class
End Namespace
