' Stand-in for the host's document view that hands out the data it shows.
Imports System.Collections.Generic

Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewData
        Inherits IMcDocumentView
        Function GetData(ByVal type As Type, ByVal parms As Dictionary(Of String, Object)) As Object
    End Interface
End Namespace
