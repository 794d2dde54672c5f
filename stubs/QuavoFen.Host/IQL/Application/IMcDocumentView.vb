' Stand-in for the host's IMcDocumentView: the view of a document (its document and control), what it
' shows and tells the host (activation, closing, image), and when its zoom or other settings change.
Imports System.Collections.Generic

Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentView
        Inherits IMcDocumentViewBase
        Delegate Sub ViewSettingsChangedEventHandler(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs)
        Event ViewSettingsChanged As ViewSettingsChangedEventHandler
        ReadOnly Property DisplayName As String
        Function GetImage(ByVal parms As Dictionary(Of String, Object)) As System.Drawing.Image
        Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView)
        Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView)
        Sub OnClose()
        Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs)
        ReadOnly Property UndoStack As QuavoFen.IQL.Engine.McUndoStack
        ReadOnly Property DataProvider As IMcDataProvider
    End Interface
End Namespace
