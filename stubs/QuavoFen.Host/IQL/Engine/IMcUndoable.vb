' Stand-in for the engine's undo interface: an operator that saves and restores its state.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcUndoable
        Sub Backup(ByRef BackupTo As Object, ByRef Context As Object, ByVal StateID As Integer, ByRef Operation As Integer, ByVal IsUndoState As Integer)
        Sub Restore(ByVal RestoreFrom As Object, ByVal Context As Object, ByVal StateID As Integer, ByVal Operation As Integer, ByVal IsUndoState As Integer)
    End Interface
End Namespace
