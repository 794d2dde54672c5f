' Stand-in for DevComponents.DotNetBar.eLayoutType: how a bar lays out its items.
Namespace DevComponents.DotNetBar
    Public Enum eLayoutType
        Toolbar
        TaskList
        DockContainer
    End Enum
End Namespace
