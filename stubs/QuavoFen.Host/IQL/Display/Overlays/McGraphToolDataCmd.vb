' Stand-in for the display tools' command words (McGraphToolDataCmd).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphToolDataCmd
        mcgtdcSetFeature = 0
    End Enum
End Namespace
