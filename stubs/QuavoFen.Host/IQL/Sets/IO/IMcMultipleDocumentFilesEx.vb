' Stand-in for the host's interface of opening several files as one document.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Sets.IO
    Public Interface IMcMultipleDocumentFilesEx
        Function IsMultiDocFileEx(ByVal source As Object, ByRef docTypes As Object, ByRef subTypes As Object) As Boolean
        Function OpenEx(ByVal source As Object, ByVal docType As Object, ByVal subType As Object, ByVal flags As mcImageCreateFlags) As Object
    End Interface
End Namespace
