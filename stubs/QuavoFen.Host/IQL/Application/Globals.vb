' Stand-in for the host's QuavoFen.IQL.Application.Globals: the message box of the program.
Namespace QuavoFen.IQL.Application
    Public NotInheritable Class Globals
        Public Shared Function MsgBox(ByVal prompt As String) As System.Windows.Forms.DialogResult
            Return System.Windows.Forms.MessageBox.Show(prompt)
        End Function

        ''' <summary>The messages shown through the styled message box, in order.</summary>
        Public Shared ReadOnly Property Messages As New List(Of String)

        ''' <summary>The styled message box: the message is kept and written to the error output.</summary>
        Public Shared Function MsgBox(ByVal prompt As Object, ByVal buttons As MsgBoxStyle, ByVal title As Object) As MsgBoxResult
            Messages.Add(CStr(prompt))
            Console.Error.WriteLine(CStr(prompt))
            Return MsgBoxResult.Ok
        End Function
    End Class
End Namespace
