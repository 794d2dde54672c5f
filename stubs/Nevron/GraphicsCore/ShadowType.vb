' Stand-in for Nevron.GraphicsCore.ShadowType: the kinds of shadow.
Namespace Nevron.GraphicsCore
    Public Enum ShadowType
        None
        Solid
        LinearBlur
        RadialBlur
        GaussianBlur
    End Enum
End Namespace
