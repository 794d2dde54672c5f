' Stand-in for DevComponents.DotNetBar.eMenuVisibility.
Namespace DevComponents.DotNetBar
    Public Enum eMenuVisibility
        VisibleAlways = 0
        VisibleIfRecentlyUsed = 1
    End Enum
End Namespace
