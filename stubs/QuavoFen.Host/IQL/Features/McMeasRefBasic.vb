' Stand-in for the engine's incremental-distance reference measurement: its step, angle and kind,
' and the lines it gives.
Namespace QuavoFen.IQL.Features
    Public Class McMeasRefBasic
        Private ReadOnly _ref As McRefFeatures

        Friend Sub New(ByVal ref As McRefFeatures)
            _ref = ref
        End Sub

        Public Property StepSize As Double = 1
        Public Property Angle As Double
        Public Property AutoAngle As Boolean
        Public Property DistanceType As Integer

        Public ReadOnly Property Value As McLines
            Get
                Return _ref.IncrementalLines(StepSize)
            End Get
        End Property
    End Class
End Namespace
