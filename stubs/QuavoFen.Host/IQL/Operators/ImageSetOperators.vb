' Stand-in for the engine's per-set operators: the area of interest of an image set.
Namespace QuavoFen.IQL.Operators
    Public NotInheritable Class ImageSetOperators
        Private Shared ReadOnly _aois As New Runtime.CompilerServices.ConditionalWeakTable(Of QuavoFen.IQL.Sets.McImageSet, QuavoFen.IQL.Features.McRegions)

        Public Shared Function Aoi(ByVal imageSet As QuavoFen.IQL.Sets.McImageSet) As QuavoFen.IQL.Features.McRegions
            Return _aois.GetValue(imageSet, Function(s) New QuavoFen.IQL.Features.McRegions())
        End Function
    End Class
End Namespace
