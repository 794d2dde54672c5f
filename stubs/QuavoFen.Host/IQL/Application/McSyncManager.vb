' Stand-in for the host's window synchronisation: which windows are locked together (they play,
' zoom and scroll as one) and how.
Namespace QuavoFen.IQL.Application
    Public Class McSyncManager
        Private ReadOnly _lists As New List(Of McSyncList)

        ''' <summary>What locked windows share (0: nothing).</summary>
        Public Property LockOptions As Integer

        ''' <summary>Locks windows together in one list.</summary>
        Public Function Lock(ByVal ParamArray windows As McWindow()) As McSyncList
            Dim l As New McSyncList()
            l.Items.AddRange(windows)
            _lists.Add(l)
            Return l
        End Function

        Public Function IsWindowLocked(ByVal window As McWindow) As Boolean
            Return GetSyncList(window) IsNot Nothing
        End Function

        ''' <summary>The list a window is locked in, or Nothing.</summary>
        Public Function GetSyncList(ByVal window As McWindow) As McSyncList
            Return _lists.FirstOrDefault(Function(l) l.Items.Contains(window))
        End Function
    End Class
End Namespace
