' Stand-in for Nevron's relative units of a length.
Namespace Nevron.GraphicsCore
    Public Enum NRelativeUnit
        ParentPercentage = 100
    End Enum
End Namespace
