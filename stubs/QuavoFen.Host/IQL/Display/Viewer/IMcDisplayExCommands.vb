' Stand-in for the display's command interface as the viewers call it: a command flag set by its setter.
Namespace QuavoFen.IQL.Display.Viewer
    Public Interface IMcDisplayExCommands
        Sub set_CommandFlags(ByVal flag As mcDisplayExCommandFlags, ByVal value As mcDisplayExCommandFlags)
    End Interface
End Namespace
