' Stand-in for DevComponents.AdvTree.eTreeAction: what caused a tree event.
Namespace DevComponents.AdvTree
    Public Enum eTreeAction
        Code
        Mouse
        Keyboard
    End Enum
End Namespace
