' Stand-in for the display tools' command words (McGraphToolLineCmd).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphToolLineCmd
        mcgtlcSetFeature = 0
    End Enum
End Namespace
