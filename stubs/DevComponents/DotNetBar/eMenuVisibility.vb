' Stand-in for DevComponents.DotNetBar.eMenuVisibility.
Namespace DevComponents.DotNetBar
    Public Enum eMenuVisibility
        VisibleAlways
        VisibleIfRecentlyUsed
    End Enum
End Namespace
