' Stand-in for DevComponents.DotNetBar.eButtonStyle.
Namespace DevComponents.DotNetBar
    Public Enum eButtonStyle
        [Default]
        ImageAndText
        TextOnlyAlways
    End Enum
End Namespace
