' Stand-in for DevComponents.DotNetBar.eBorderType: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eBorderType
        None
        SingleLine
        DoubleLine
        Sunken
        Raised
        Etched
        Bump
        SingleBorder
    End Enum
End Namespace
