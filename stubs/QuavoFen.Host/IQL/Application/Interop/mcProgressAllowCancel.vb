' Stand-in for whether a progress bar can cancel.
Namespace QuavoFen.IQL.Application.Interop
    ' In a module, so that a file importing both QuavoFen.IQL.Application and its Interop namespace
    ' still means the application's enumeration by the plain name.
    <HideModuleName>
    Public Module Interop_mcProgressAllowCancel
    Public Enum mcProgressAllowCancel
        mc_no_cancel = 0
        mc_allow_cancel = 1
    End Enum
    End Module
End Namespace
