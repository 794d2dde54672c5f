' Stand-in for the host's menu item types.
Namespace QuavoFen.IQL.Application.Interop
    Public Enum mcCommandBarControlType
        mcButton = 0
        mcPopup = 10
    End Enum
End Namespace
