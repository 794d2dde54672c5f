' Stand-in for the engine interface of a display object that belongs to an engine.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcHasObject
        ReadOnly Property McEngineMcObject As QuavoFen.IQL.ObjectManager.McObject
    End Interface
End Namespace
