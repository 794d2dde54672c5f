' Stand-in for the host's quick image types.
Namespace QuavoFen.IQL.Engine
    Public Enum mcImageQuickTypes
        mcIQTGray = 0
        mcIQTColor = 1
        mc_Image_Palette = 2
        mc_Image_Typed = 0
    End Enum
End Namespace
