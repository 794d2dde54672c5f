' Stand-in for the host's undoable interface: an object that saves and restores its state.
Namespace QuavoFen.IQL.Application
    Public Interface IMcUndoable
        Sub Backup(ByRef BackupTo As Object, ByRef Context As Object, ByVal StateID As Integer, ByRef Operation As Integer, ByVal IsUndoState As Integer)
        Sub Restore(ByVal RestoreFrom As Object, ByVal Context As Object, ByVal StateID As Integer, ByVal Operation As Integer, ByVal IsUndoState As Integer)
    End Interface
End Namespace
