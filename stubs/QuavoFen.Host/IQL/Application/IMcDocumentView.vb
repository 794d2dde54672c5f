' Stand-in for the host's document view: what a document window holds and tells the host.
Imports System.Collections.Generic

Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentView
        Inherits IMcDocumentViewBase
        ReadOnly Property DisplayName As String
        Function GetImage(ByVal parms As Dictionary(Of String, Object)) As System.Drawing.Image
        Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView)
        Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView)
        Sub OnClose()
        Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs)
        ReadOnly Property UndoStack As QuavoFen.IQL.Engine.McUndoStack
        ReadOnly Property DataProvider As IMcDataProvider
        Event ViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs)
    End Interface
End Namespace
