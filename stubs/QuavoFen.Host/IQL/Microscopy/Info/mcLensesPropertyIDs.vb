' Stand-in for the host's mcLensesPropertyIDs: what changed in a lens list.
Namespace QuavoFen.IQL.Microscopy.Info
    Public Enum mcLensesPropertyIDs
        mcLensesActiveLens
        mcLensNewActive
        mcLensMoved
        mcLensClearCalibrations
    End Enum
End Namespace
