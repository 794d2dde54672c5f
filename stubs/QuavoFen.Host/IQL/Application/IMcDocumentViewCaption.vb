' Stand-in for the host's interface of a view with a caption bar (its control, name, caption and the sequence buttons it shows).
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewCaption
        ReadOnly Property Control As Object
        ReadOnly Property DisplayName As String
        ReadOnly Property Caption As String
        ReadOnly Property VisibleButtons As McSeqToolbarVisibleButtons
    End Interface
End Namespace
