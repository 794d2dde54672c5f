' Stand-in for the host's interface of a view with a caption bar (a frames host with a caption).
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewCaption
        Inherits IMcFramesHost
        ReadOnly Property Caption As String
    End Interface
End Namespace
