' Stand-in for the host's audit trail of a document: entries kept in a file, saved beside the document.
Imports System.IO

Namespace QuavoFen.IQL.Application
    Public Class McAuditTrailBase
        Private ReadOnly _document As Object
        Public ReadOnly Property Entries As New List(Of String)
        Public ReadOnly Property Filename As String

        Public Sub New(ByVal document As Object)
            _document = document
        End Sub

        ''' <summary>Opens the trail on a file; reading modes load the entries it holds.</summary>
        Public Sub Open(ByVal file As String, ByVal access As FileAccess)
            _Filename = file
            Entries.Clear()
            If access <> FileAccess.Write AndAlso System.IO.File.Exists(file) AndAlso New FileInfo(file).Length > 0 Then
                For Each e As XElement In XElement.Load(file).Elements("Entry")
                    Entries.Add(e.Value)
                Next
            End If
        End Sub

        Public Sub Add(ByVal entry As String)
            Entries.Add(entry)
        End Sub

        Public Sub Save(ByVal file As String)
            Dim root As New XElement("AuditTrail", Entries.Select(Function(x) New XElement("Entry", x)))
            root.Save(file)
        End Sub

        Public Sub Close()
        End Sub
    End Class
End Namespace
