' Stand-in for the host's object-manager entry: the name under which some data is known.
Namespace QuavoFen.IQL.Application
    Public Interface IMcObject
        ReadOnly Property Name As String
        ReadOnly Property Data As Object
    End Interface
End Namespace
