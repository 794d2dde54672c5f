' Stand-in for the display tools' command words (McGraphToolRegionCmd).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphToolRegionCmd
        mcgtrcSetFeature = &H400
    End Enum
End Namespace
