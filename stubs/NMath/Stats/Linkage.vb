' Stand-in for NMath's linkage functions: the distance from cluster k to the union of clusters i
' and j (Lance-Williams update from dki, dkj, dij and the cluster sizes).
Namespace CenterSpace.NMath.Stats
    Public Class Linkage
        Public Delegate Function [Function](ByVal dki As Double, ByVal dkj As Double, ByVal dij As Double, ByVal ni As Integer, ByVal nj As Integer, ByVal nk As Integer) As Double

        Public Shared ReadOnly SingleFunction As [Function] = Function(dki, dkj, dij, ni, nj, nk) Math.Min(dki, dkj)
        Public Shared ReadOnly CompleteFunction As [Function] = Function(dki, dkj, dij, ni, nj, nk) Math.Max(dki, dkj)
        Public Shared ReadOnly WeightedAverageFunction As [Function] = Function(dki, dkj, dij, ni, nj, nk) (dki + dkj) / 2
        Public Shared ReadOnly MedianFunction As [Function] = Function(dki, dkj, dij, ni, nj, nk) dki / 2 + dkj / 2 - dij / 4
        Public Shared ReadOnly CentroidFunction As [Function] = Function(dki, dkj, dij, ni, nj, nk) (ni * dki + nj * dkj) / (ni + nj) - ni * nj * dij / ((ni + nj) ^ 2)
        Public Shared ReadOnly WardFunction As [Function] = Function(dki, dkj, dij, ni, nj, nk) ((ni + nk) * dki + (nj + nk) * dkj - nk * dij) / (ni + nj + nk)
    End Class
End Namespace
