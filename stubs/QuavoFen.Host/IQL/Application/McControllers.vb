' Stand-in for the host's document controllers: the connected add-ins that implement
' IMcDocumentController, asked in order of priority.
Imports System.Collections.Generic

Namespace QuavoFen.IQL.Application
    Public Class McControllers
        Private ReadOnly _app As McApplication

        Public Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        Public ReadOnly Property Items As IEnumerable(Of IMcDocumentController)
            Get
                Return _app.AddIns.Connected.Select(Function(a) TryCast(a.Object, IMcDocumentController)).Where(Function(c) c IsNot Nothing).OrderByDescending(Function(c) c.Priority).ToList()
            End Get
        End Property

        ''' <summary>The document the first controller that takes the data makes of it (kept in Documents).</summary>
        Public Function CreateDocument(ByVal data As Object) As IMcDocument
            For Each c As IMcDocumentController In Items
                Dim d As IMcDocument = c.CreateDocument(data)
                If d IsNot Nothing Then
                    _app.Documents.Add(d)
                    Return d
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>A view of the document from the first controller that makes one.</summary>
        Public Function CreateDocumentView(ByVal document As IMcDocument, Optional ByVal view As String = "") As IMcDocumentView
            For Each c As IMcDocumentController In Items
                Dim v As IMcDocumentView = c.CreateDocumentView(document, view)
                If v IsNot Nothing Then Return v
            Next
            Return Nothing
        End Function

        ''' <summary>The document the first controller that opens the source (a file, a folder, several files) makes.</summary>
        Public Function LoadDocument(ByVal source As Object) As IMcDocument
            For Each c As IMcDocumentController In Items
                Dim d As IMcDocument = c.LoadDocument(source)
                If d IsNot Nothing Then
                    _app.Documents.Add(d)
                    Return d
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>The experiment the first experiment controller that opens the file makes.</summary>
        Public Function LoadExperiment(ByVal source As Object) As IMcExperiment
            For Each c As IMcExperimentController In _app.AddIns.Connected.Select(Function(a) TryCast(a.Object, IMcExperimentController)).Where(Function(x) x IsNot Nothing)
                Dim e As IMcExperiment = c.LoadExperiment(source)
                If e IsNot Nothing Then Return e
            Next
            Return Nothing
        End Function
    End Class
End Namespace
