' Stand-in for the host's global helpers: the application's message box.
Namespace QuavoFen.IQL.Application
    Public NotInheritable Class Globals
        Public Shared Function MsgBox(ByVal prompt As Object, Optional ByVal buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As Object = Nothing) As MsgBoxResult
            Return Microsoft.VisualBasic.Interaction.MsgBox(prompt, buttons, title)
        End Function
    End Class
End Namespace
