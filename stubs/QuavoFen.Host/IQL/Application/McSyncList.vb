' Stand-in for the host's list of windows locked together.
Namespace QuavoFen.IQL.Application
    Public Class McSyncList
        Public ReadOnly Property Items As New List(Of McWindow)
    End Class
End Namespace
