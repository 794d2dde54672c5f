' Stand-in for the host's IMcDocumentView: the view of a document (its control), which tells when its zoom or other
' settings change.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentView
        Delegate Sub ViewSettingsChangedEventHandler(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs)
        Event ViewSettingsChanged As ViewSettingsChangedEventHandler
        ReadOnly Property Control As Object
        ReadOnly Property Document As IMcDocument
        Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView)
        Sub OnClose()
        Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView)
        Function GetImage(ByVal parms As Dictionary(Of String, Object)) As System.Drawing.Image
        ReadOnly Property DisplayName As String
        Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs)
        ReadOnly Property UndoStack As QuavoFen.IQL.Engine.McUndoStack
        ReadOnly Property DataProvider As IMcDataProvider
    End Interface
End Namespace
