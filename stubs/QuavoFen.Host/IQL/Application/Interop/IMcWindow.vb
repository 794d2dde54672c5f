' Stand-in for the host's document-window interface.
Namespace QuavoFen.IQL.Application.Interop
    Public Interface IMcWindow
        ReadOnly Property Name As String
    End Interface
End Namespace
