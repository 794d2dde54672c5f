' Stand-in for DevComponents.DotNetBar.eShortcut.
Namespace DevComponents.DotNetBar
    Public Enum eShortcut
        None
        CtrlShiftH
        CtrlShiftJ
        CtrlShiftK
        CtrlShiftL
        CtrlShiftN
        CtrlShiftP
        CtrlShiftU
    End Enum
End Namespace
