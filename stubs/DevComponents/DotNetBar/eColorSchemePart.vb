' Stand-in for DevComponents.DotNetBar.eColorSchemePart: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eColorSchemePart
        None
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
        ItemText
        BarBackground
        ItemPressedBackground
        ItemPressedBackground2
        ItemDesignTimeBorder
        BarDockedBorder
        ItemBackground2 = 1
        ItemBackground = 2
        DockSiteBackColor
        DockSiteBackColor2
        ItemCheckedBackground
    End Enum
End Namespace
