' Stand-in for the display tools' command words (McGraphToolToolPropertiesCmd).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphToolToolPropertiesCmd
        mcgtpcSetToolProperties = 0
        mcgtpcSize = &H1000
    End Enum
End Namespace
