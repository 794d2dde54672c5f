' Stand-in for the host's mcVtMouseButtons enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcVtMouseButtons
        mcVtLeftButton = 0
    End Enum
End Namespace
