' Stand-in for the host's globals: a message box that the program's tests can answer.
Namespace QuavoFen.IQL.Application
    Public Module Globals
        ''' <summary>The messages shown, in order.</summary>
        Public ReadOnly Property Messages As New List(Of String)

        Public Function MsgBox(ByVal prompt As Object, Optional ByVal buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As Object = Nothing) As MsgBoxResult
            Messages.Add(CStr(prompt))
            Console.Error.WriteLine(CStr(prompt))
            Return MsgBoxResult.Ok
        End Function
    End Module
End Namespace
