' Stand-in for the host's mcApplicationCursor under its Interop name (the values are those of
' QuavoFen.IQL.Application.mcApplicationCursor). It is held in a module so that a file importing both
' QuavoFen.IQL.Application and its Interop namespace still means that enumeration by the plain name.
Namespace QuavoFen.IQL.Application.Interop
    <HideModuleName>
    Public Module InteropApplicationCursor
        Public Enum mcApplicationCursor
            mcAppCursorBusy = QuavoFen.IQL.Application.mcApplicationCursor.mcAppCursorBusy
            mcAppCursorWait = QuavoFen.IQL.Application.mcApplicationCursor.mcAppCursorWait
            mc_cursor_wait = QuavoFen.IQL.Application.mcApplicationCursor.mcAppCursorWait
        End Enum
    End Module
End Namespace
