' Stand-in for the viewer's event arguments.
Namespace QuavoFen.IQL.Display.AxViewer
    Public Class _IMcViewEvents_MouseMoveEvent
        Public lButton As Integer
        Public lShift As Integer
        Public lMouseX As Integer
        Public lMouseY As Integer
    End Class

    Public Class _IMcViewEvents_MouseDownEvent
        Public lButton As Integer
        Public lShift As Integer
        Public lMouseX As Integer
        Public lMouseY As Integer
    End Class

    Public Class _IMcViewEvents_PropertyChangedEvent
        Public lPropertyDispID As Integer
    End Class

    Public Class _IMcViewEvents_DeactivateEvent
    End Class
End Namespace
