' Stand-in for the viewer's event arguments.
Namespace QuavoFen.IQL.Display.AxViewer
    Public Class _IMcViewEvents_MouseMoveEvent
        Public lMouseButton As Integer
        Public lShift As Integer
        Public lMouseX As Integer
        Public lMouseY As Integer
    End Class

    Public Class _IMcViewEvents_MouseDownEvent
        Public lMouseButton As Integer
        Public lShift As Integer
        Public lMouseX As Integer
        Public lMouseY As Integer
        Public bHandled As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal button As Integer, ByVal shift As Integer, ByVal x As Integer, ByVal y As Integer, ByVal handled As Boolean)
            lMouseButton = button
            lShift = shift
            lMouseX = x
            lMouseY = y
            bHandled = handled
        End Sub
    End Class

    Public Class _IMcViewEvents_PropertyChangedEvent
        Public lPropertyDispID As Integer
    End Class

    Public Class _IMcViewEvents_DeactivateEvent
    End Class
End Namespace
