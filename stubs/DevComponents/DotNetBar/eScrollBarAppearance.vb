' Stand-in for DevComponents.DotNetBar.eScrollBarAppearance.
Namespace DevComponents.DotNetBar
    Public Enum eScrollBarAppearance
        [Default] = 0
        ApplicationScroll = 1
    End Enum
End Namespace
