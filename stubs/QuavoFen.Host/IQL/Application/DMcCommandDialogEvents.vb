' Stand-in for the host's dialog page events, which a dialog page's control implements.
Namespace QuavoFen.IQL.Application
    Public Interface DMcCommandDialogEvents
        Sub Initialize(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage)
        Sub Showing(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage)
        Sub Hiding(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage, ByRef Cancel As Boolean)
        Sub Closing(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage, ByRef Cancel As Boolean)
        Sub Dock(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage)
        Sub Float(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage)
        Sub MDIFloat(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage)
        Sub Terminate(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage)
        Sub Clicking(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage, ByVal Command As mcCommandType, ByRef Cancel As Boolean)
    End Interface
End Namespace
