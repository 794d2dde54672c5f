' Stand-in for Nevron's units of a length.
Namespace Nevron.GraphicsCore
    Public Enum NGraphicsUnit
        Pixel = 0
        Point = 1
    End Enum
End Namespace
