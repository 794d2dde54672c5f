' Stand-in for the display tools' command words (McGraphToolCreateRegionCmd).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphToolCreateRegionCmd
        mcgtcrcCreateThenEdit = &H4000
    End Enum
End Namespace
