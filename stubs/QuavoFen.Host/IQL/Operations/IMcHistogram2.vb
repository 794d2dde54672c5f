' Stand-in for the engine's histogram interface (channel statistics, bins, automatic thresholds).
Namespace QuavoFen.IQL.Operations
    Public Interface IMcHistogram2
        Property SamplingCoverage As Double
        Property Mode As QuavoFen.IQL.Engine.mcHistogramMode
        ReadOnly Property BinCount As Integer
        ReadOnly Property BinXValues(ByVal bin As Integer) As Double
        ReadOnly Property Values(ByVal bin As Integer, ByVal channel As Integer) As Double
        ReadOnly Property Mean(ByVal channel As Integer) As Double
        ReadOnly Property Min(ByVal channel As Integer) As Double
        ReadOnly Property Max(ByVal channel As Integer) As Double
        ReadOnly Property StdDev(ByVal channel As Integer) As Double
        ReadOnly Property Thresholds(ByVal which As QuavoFen.IQL.Engine.mcHistWhichThreshold) As Object
        Function BestFitRange(ByVal mid As Double, ByVal channel As Integer) As Object
        Sub SetThresholdParameters(ByVal method As Object, ByVal multiplier As Object, ByVal p1 As Double, ByVal p2 As Double, ByVal p3 As Double)
    End Interface
End Namespace
