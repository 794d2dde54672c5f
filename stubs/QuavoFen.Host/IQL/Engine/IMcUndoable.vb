' Stand-in for the engine's undo interface of an operator.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcUndoable

    End Interface
End Namespace
