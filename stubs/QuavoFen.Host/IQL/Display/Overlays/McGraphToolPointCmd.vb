' Stand-in for the display tools' command words (McGraphToolPointCmd).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphToolPointCmd
        mcgtpcCreateMultiple = 0
    End Enum
End Namespace
