' Stand-in for the host's document controller: an add-in that opens, creates and shows documents.
Imports System.Collections.Generic

Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentController
        Enum mcDocumentControllerMode
            mcdcModeOpen = 0
            mcdcModeSave = 1
            Load = 0
            mcDocumentControllerModeRead = 0
            mcDocumentControllerModeWrite = 1
            mcOpen = 0
            mcSave = 1
            mc_document_open = 0
            dcmFileSource = 1
        End Enum

        Enum mcDocumentControllerPriority
            mcLowPriority = 0
            mcNormalPriority = 1
            mcHighPriority = 2
            mcdcLow = 0
            mcdcNormal = 1
            mcdcHigh = 2
            mcdcVeryHigh = 3
            mc_document_viewer = 1
        End Enum

        Function CreateDocument(ByVal data As Object) As IMcDocument
        Function CreateDocumentView(ByVal Document As IMcDocument, Optional ByVal view As String = "") As IMcDocumentView
        Sub GetDocumentFormats(ByVal typeOrObject As Object, ByVal mode As mcDocumentControllerMode, ByRef formats As Dictionary(Of String, String), ByRef controls As Dictionary(Of String, Object))
        Function LoadDocument(ByVal source As Object, Optional ByVal type As String = "") As IMcDocument
        ReadOnly Property Priority As mcDocumentControllerPriority
        Sub OnActivate(ByVal Window As Interop.IMcWindow, ByRef bHandled As Boolean)
    End Interface
End Namespace
