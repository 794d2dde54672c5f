' Stand-in for Nevron.GraphicsCore.NRelativeUnit: the relative units of a length.
Namespace Nevron.GraphicsCore
    Public Enum NRelativeUnit
        ParentPercentage
        ParentWidthPercentage
        ParentHeightPercentage
    End Enum
End Namespace
