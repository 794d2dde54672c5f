' Stand-in for the engine's notification sink: attached to an object, it passes on the special
' notifications sent to it (Notify) while attached.
Namespace QuavoFen.IQL.Engine
    Public Class McNotifySinkClass
        Implements McNotifySink

        Public Event SpecialNotify(ByVal pmcobjSource As Object, ByVal NotifyCode As Integer, ByRef Param As Object, ByRef pbCancel As Boolean) Implements McNotifySink.SpecialNotify

        Private ReadOnly _sources As New List(Of Object)

        Public Sub AttachToObject(ByVal source As Object) Implements McNotifySink.AttachToObject
            If Not _sources.Contains(source) Then _sources.Add(source)
        End Sub

        Public Sub DetachFromObject(ByVal source As Object) Implements McNotifySink.DetachFromObject
            _sources.Remove(source)
        End Sub

        ''' <summary>Passes a notification of an attached object on; returns whether a handler cancelled it.</summary>
        Public Function Notify(ByVal source As Object, ByVal code As Integer, ByVal param As Object) As Boolean
            If Not _sources.Contains(source) AndAlso (source Is Nothing OrElse Not _types.Contains(source.GetType().Name)) Then Return False
            Dim cancel As Boolean = False
            RaiseEvent SpecialNotify(source, code, param, cancel)
            Return cancel
        End Function

        Private ReadOnly _types As New List(Of String)

        ''' <summary>Attaches to every object of a type (by its class name).</summary>
        Public Sub AttachToType(ByVal typeName As String) Implements McNotifySink.AttachToType
            If Not _types.Contains(typeName) Then _types.Add(typeName)
        End Sub

        Public Sub DetachFromType(ByVal typeName As String) Implements McNotifySink.DetachFromType
            _types.Remove(typeName)
        End Sub
    End Class
End Namespace
