' Stand-in for the host's script being recorded.
Namespace QuavoFen.IQL.Application
    Public Class McScript
        Public ReadOnly Property Lines As New List(Of String)
    End Class
End Namespace
