' Stand-in for a ribbon command whose action is a callback of an add-in (ribbon markup onAction):
' running it calls the add-in's Public Sub <onAction>(sender, e), the sender being what ran the
' command (a McCommandSource holding this command when it was run by name).
Namespace QuavoFen.IQL.Application
    Public Class McCallbackCommand
        Inherits McCommand

        Public Sub New(ByVal target As Object, ByVal onAction As String)
            Me.Target = target
            Me.OnAction = onAction
        End Sub

        Public ReadOnly Property Target As Object
        Public ReadOnly Property OnAction As String

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim sender As Object = If(commandSource, New McCommandSource With {.Command = Me})
            CallByName(Target, OnAction, CallType.Method, sender, e)
        End Sub
    End Class
End Namespace
