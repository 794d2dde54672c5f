' Stand-in for the application's cursors.
Namespace QuavoFen.IQL.Application.Interop
    ' In a module, so that a file importing both QuavoFen.IQL.Application and its Interop namespace
    ' still means the application's enumeration by the plain name.
    <HideModuleName>
    Public Module Interop_mcApplicationCursor
    Public Enum mcApplicationCursor
        mc_cursor_default = 0
        mc_cursor_wait = 1
    End Enum
    End Module
End Namespace
