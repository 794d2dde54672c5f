' Stand-in for Nevron.GraphicsCore.LinePattern: the dash patterns of a line.
Namespace Nevron.GraphicsCore
    Public Enum LinePattern
        Solid
        Dash
        Dot
        DashDot
        DashDotDot
    End Enum
End Namespace
