' Stand-in for the host's document: its data (an image) and whether it changed.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocument
        ReadOnly Property Data As Object
        Property Modified As Boolean
    End Interface
End Namespace
