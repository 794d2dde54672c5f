' Stand-in for the host's audit event command: adds a comment to the audit trail of the
' document whose data is the input.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.AuditTrail
    Public Class AuditEvent
        Inherits McCommand

        Public ReadOnly Property Input As McCommandInputArgument(Of Object)

        Public Sub New()
            Input = New McCommandInputArgument(Of Object)(Me, True)
        End Sub
        Public Property Comment As String = ""

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim app As McApplication = McApplication.ThisApplication
            If app Is Nothing OrElse Not app.Documents.ContainsKey(Input.Value) Then Return
            Dim doc As IMcAuditableDocument = TryCast(app.Documents(Input.Value), IMcAuditableDocument)
            If doc IsNot Nothing Then doc.AuditTrail.Add(Comment)
        End Sub
    End Class
End Namespace
