' Stand-in for the host's interface of a document that writes itself (saves, copies and auto-recover
' saves, possibly on another thread).
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentWriter
        Function PreWrite(ByVal source As Object, ByRef destination As Object, ByVal flags As mcDocumentWritingFlags) As ThreadAffinity
        Function CanWrite(ByVal source As Object, ByVal destination As Object, ByVal flags As mcDocumentWritingFlags) As Object
        Sub Write(ByVal source As Object, ByVal destination As Object, ByVal flags As mcDocumentWritingFlags)
        Sub PostWrite(ByVal source As Object, ByRef destination As Object, ByVal flags As mcDocumentWritingFlags)
        Function AutoRecoverSaveNeeded(ByVal source As Object, ByVal flags As mcDocumentWritingFlags) As Boolean
    End Interface
End Namespace
