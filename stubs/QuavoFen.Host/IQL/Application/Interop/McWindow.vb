' Stand-in for the host's document-window interop interface (a window and its document, as
' IMcWindow). It is held in a module so that a file importing both QuavoFen.IQL.Application and
' its Interop namespace still means the window class by the plain name McWindow.
Namespace QuavoFen.IQL.Application.Interop
    <HideModuleName>
    Public Module InteropWindow
    Public Interface McWindow
        Inherits IMcWindow
    End Interface
    End Module
End Namespace
