' Stand-in for NMath's distance functions between two rows.
Namespace CenterSpace.NMath.Stats
    Public Class Distance
        Public Delegate Function [Function](ByVal a As Double(), ByVal b As Double()) As Double

        Public Shared ReadOnly SquaredEuclideanFunction As [Function] = Function(a, b) a.Zip(b, Function(x, y) (x - y) ^ 2).Sum()
        Public Shared ReadOnly EuclideanFunction As [Function] = Function(a, b) Math.Sqrt(a.Zip(b, Function(x, y) (x - y) ^ 2).Sum())
        Public Shared ReadOnly MaximumFunction As [Function] = Function(a, b) a.Zip(b, Function(x, y) Math.Abs(x - y)).DefaultIfEmpty(0).Max()
        Public Shared ReadOnly CityBlockFunction As [Function] = Function(a, b) a.Zip(b, Function(x, y) Math.Abs(x - y)).Sum()
    End Class
End Namespace
