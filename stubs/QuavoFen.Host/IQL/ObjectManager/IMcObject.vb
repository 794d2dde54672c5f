' Stand-in for the object manager's object interface.
Namespace QuavoFen.IQL.ObjectManager
    Public Interface IMcObject
    End Interface
End Namespace
