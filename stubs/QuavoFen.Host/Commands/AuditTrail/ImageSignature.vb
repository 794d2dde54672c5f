' Stand-in for the host's image signature command: signs the input image (a hash of its pixels,
' kept as its "Signature" property) and adds the signature, with the comment, to the audit trail
' of the image's document.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.AuditTrail
    Public Class ImageSignature
        Inherits McCommand

        Public ReadOnly Property Input As McCommandInputArgument(Of Object)
        Public Property Comment As String = ""

        Public Sub New()
            Input = New McCommandInputArgument(Of Object)(Me, True)
        End Sub

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim img As McImage = TryCast(Input.Value, McImage)
            If img Is Nothing Then Return
            Dim signature As String
            Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
                Using ms As New System.IO.MemoryStream()
                    For Each b As System.Drawing.Bitmap In img.Bitmaps
                        For y As Integer = 0 To b.Height - 1
                            For x As Integer = 0 To b.Width - 1
                                Dim c As Integer = b.GetPixel(x, y).ToArgb()
                                ms.Write(BitConverter.GetBytes(c), 0, 4)
                            Next
                        Next
                    Next
                    signature = BitConverter.ToString(sha.ComputeHash(ms.ToArray())).Replace("-", "")
                End Using
            End Using
            img.Properties.Item("Signature", "AuditTrail") = signature
            Dim app As McApplication = McApplication.ThisApplication
            If app IsNot Nothing AndAlso app.Documents.ContainsKey(img) Then
                Dim doc As IMcAuditableDocument = TryCast(app.Documents(img), IMcAuditableDocument)
                If doc IsNot Nothing Then doc.AuditTrail.Add(If(Comment <> "", Comment & " ", "") & "Signature " & signature)
            End If
        End Sub
    End Class
End Namespace
