' Stand-in for DevComponents.DotNetBar.eHorizontalItemsAlignment.
Namespace DevComponents.DotNetBar
    Public Enum eHorizontalItemsAlignment
        Left
        Center
        Right
    End Enum
End Namespace
