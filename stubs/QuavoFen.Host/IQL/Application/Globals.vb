' Stand-in for the host's QuavoFen.IQL.Application.Globals: the message box of the program (the
' one with buttons and title also keeps each message, so the program's tests can read them).
Namespace QuavoFen.IQL.Application
    Public NotInheritable Class Globals
        Public Shared Function MsgBox(ByVal prompt As String) As System.Windows.Forms.DialogResult
            Return System.Windows.Forms.MessageBox.Show(prompt)
        End Function

        ''' <summary>The messages shown with buttons and title, in order.</summary>
        Public Shared ReadOnly Property Messages As New List(Of String)

        Public Shared Function MsgBox(ByVal prompt As Object, ByVal buttons As MsgBoxStyle, Optional ByVal title As Object = Nothing) As MsgBoxResult
            Messages.Add(CStr(prompt))
            Console.Error.WriteLine(CStr(prompt))
            Return MsgBoxResult.Ok
        End Function
    End Class
End Namespace
