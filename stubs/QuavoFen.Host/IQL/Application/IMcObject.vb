' Stand-in for the host's object-manager entry: the name under which some data is known.
Namespace QuavoFen.IQL.Application
    Public Interface IMcObject
        ReadOnly Property Name As String
        ReadOnly Property Data As Object
        ''' <summary>Removes the entry and the entries attached to it.</summary>
        Sub KillObjectAndChildren()
    End Interface
End Namespace
