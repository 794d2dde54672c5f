' Stand-in for DevComponents.DotNetBar.eBarType: the kinds of bar.
Namespace DevComponents.DotNetBar
    Public Enum eBarType
        Toolbar
        MenuBar
        StatusBar
        DockWindow
    End Enum
End Namespace
