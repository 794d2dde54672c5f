' Stand-in for DevComponents.DotNetBar.eColorSchemePart.
Namespace DevComponents.DotNetBar
    Public Enum eColorSchemePart
        None
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
    End Enum
End Namespace
