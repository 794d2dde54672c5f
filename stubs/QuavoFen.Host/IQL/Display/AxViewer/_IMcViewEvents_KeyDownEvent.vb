' Stand-in for the viewer's key-down event arguments.
Namespace QuavoFen.IQL.Display.AxViewer
    Public Class _IMcViewEvents_KeyDownEvent
        Public lKeyCode As Integer
        Public lShift As Integer
    End Class
End Namespace
