' Stand-in for the host's QuavoFen.IQL.Application.Globals: the message box of the program.
Namespace QuavoFen.IQL.Application
    Public NotInheritable Class Globals
        Public Shared Function MsgBox(ByVal prompt As String) As System.Windows.Forms.DialogResult
            Return System.Windows.Forms.MessageBox.Show(prompt)
        End Function
    End Class
End Namespace
