' Stand-in for the display tools' command words (McGraphToolRegionCmd).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphToolRegionCmd
        mcgtrcSetFeature = 0
    End Enum
End Namespace
