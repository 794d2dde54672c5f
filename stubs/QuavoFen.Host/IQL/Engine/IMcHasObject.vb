' Stand-in for the engine interface of a display object that belongs to an engine.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcHasObject
        ReadOnly Property McEngineMcObject As QuavoFen.IQL.ObjectManager.McObject
        ReadOnly Property McObject As QuavoFen.IQL.ObjectManager.McObject
        Property ValueOfChild(ByVal attribute As Object) As Object
    End Interface
End Namespace
