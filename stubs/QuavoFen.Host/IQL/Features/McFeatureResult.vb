' Stand-in for the engine's derived-feature measurement: features made from others (a line's
' start as a point, a region's convex hull, a best-fit line), computed when Value is read.
Namespace QuavoFen.IQL.Features
    Public Class McFeatureResult
        Private ReadOnly _make As Func(Of McFeatureResult, McFeatures)

        Public Sub New(ByVal make As Func(Of McFeatures))
            _make = Function(r) make()
        End Sub

        Public Sub New(ByVal make As Func(Of McFeatureResult, McFeatures))
            _make = make
        End Sub

        ''' <summary>The share of points a robust fit may leave out (0 to 1).</summary>
        Public Property OutliersFraction As Double

        Public ReadOnly Property Value As McFeatures
            Get
                Return _make(Me)
            End Get
        End Property
    End Class
End Namespace
