' Stand-in for the engine's notification sink interface: it receives the special notifications
' of the object it is attached to.
Namespace QuavoFen.IQL.Engine
    Public Interface McNotifySink
        Event SpecialNotify(ByVal pmcobjSource As Object, ByVal NotifyCode As Integer, ByRef Param As Object, ByRef pbCancel As Boolean)
        Sub AttachToObject(ByVal source As Object)
        Sub DetachFromObject(ByVal source As Object)
        Sub AttachToType(ByVal typeName As String)
        Sub DetachFromType(ByVal typeName As String)
    End Interface
End Namespace
