' Stand-in for the host's document interface: the data a document window shows, its file and its state.
Imports System.Collections.Generic

Namespace QuavoFen.IQL.Application
    Public Interface IMcDocument
        ReadOnly Property Data As Object
        ReadOnly Property DataType As mcDocumentType
        Function GetData(ByVal type As Type, ByVal parms As Dictionary(Of String, Object)) As Object
        ReadOnly Property Description As String
        ReadOnly Property DisplayName As String
        ReadOnly Property FileName As String
        Property Modified As Boolean
        ReadOnly Property Name As String
        ReadOnly Property UndoStack As QuavoFen.IQL.Engine.McUndoStack
        Sub OnBeforeClose(ByRef Cancel As Boolean)
        Sub OnClose()
        Event PropertyChanged(ByVal sender As Object, ByVal e As DocumentPropertyChangedEventArgs)
        Sub Reload()
        Sub Save()
        Sub SaveAs(Optional ByVal filename As String = "")
        ReadOnly Property DataProvider As IMcDataProvider
        ReadOnly Property Flags As mcDocumentFlags
    End Interface
End Namespace
