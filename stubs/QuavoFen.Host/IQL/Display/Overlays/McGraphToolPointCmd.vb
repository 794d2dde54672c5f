' Stand-in for the display tools' command words (McGraphToolPointCmd).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphToolPointCmd
        mcgtpcCreateMultiple = &H2000
    End Enum
End Namespace
