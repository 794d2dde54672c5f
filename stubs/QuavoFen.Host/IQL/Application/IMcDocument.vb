' Stand-in for the host's document interface: what a document window shows and the host keeps.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocument
        Delegate Sub PropertyChangedEventHandler(ByVal sender As Object, ByVal e As DocumentPropertyChangedEventArgs)
        Event PropertyChanged As PropertyChangedEventHandler
        ReadOnly Property Data As Object
        ReadOnly Property DataType As mcDocumentType
        ReadOnly Property Description As String
        ReadOnly Property DisplayName As String
        ReadOnly Property FileName As String
        Property Modified As Boolean
        ReadOnly Property Name As String
        Sub OnBeforeClose(ByRef Cancel As Boolean)
        Sub OnClose()
        Sub Reload()
        Sub Save()
        Sub SaveAs(Optional ByVal filename As String = "")
        ReadOnly Property UndoStack As McUndoStack
        ReadOnly Property DataProvider As IMcDataProvider
        Function GetData(ByVal type As System.Type, ByVal parms As Dictionary(Of String, Object)) As Object
        ReadOnly Property Flags As mcDocumentFlags
        Function CanAdd(ByVal document As IMcDocument, Optional ByVal selection As Integer() = Nothing) As Boolean
        Sub Add(ByVal document As IMcDocument, Optional ByVal selection As Integer() = Nothing, Optional ByVal backup As Boolean = True)
    End Interface
End Namespace
