' Stand-in for DevComponents.DotNetBar.eBorderType.
Namespace DevComponents.DotNetBar
    Public Enum eBorderType
        None
        SingleLine
        Sunken
        Raised
        Etched
        Bump
        DoubleLine
    End Enum
End Namespace
