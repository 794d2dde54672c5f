' Stand-in for Nevron.GraphicsCore.NGraphicsUnit: the units of a length.
Namespace Nevron.GraphicsCore
    Public Enum NGraphicsUnit
        Pixel
        Point
        Millimeter
        Inch
    End Enum
End Namespace
