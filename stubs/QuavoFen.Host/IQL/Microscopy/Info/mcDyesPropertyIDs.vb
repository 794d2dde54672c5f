' Stand-in for the host's mcDyesPropertyIDs: what changed in a dye list.
Namespace QuavoFen.IQL.Microscopy.Info
    Public Enum mcDyesPropertyIDs
        mcDyeAdded
        mcDyeClearCalibrations
        mcDyeNewActive
        mcDyesPropCount = mcDyeAdded
    End Enum
End Namespace
