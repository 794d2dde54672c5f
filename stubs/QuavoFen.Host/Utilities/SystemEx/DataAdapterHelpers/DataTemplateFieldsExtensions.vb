' Stand-in for the host's data template helpers: whether a value ("Table.Column") is asked for; with
' no template (Nothing) every value is; dc is the template's column of it.
Imports System.Data
Imports System.Runtime.CompilerServices

Namespace QuavoFen.Utilities.SystemEx.DataAdapterHelpers
    Public Module DataTemplateFieldsExtensions
        <Extension()>
        Public Function IsValueNeeded(ByVal fields As DataTemplateFields, ByVal name As String, ByRef dc As DataColumn) As Boolean
            dc = Nothing
            If fields Is Nothing OrElse Not fields.Inclusive Then Return True
            Dim column As String = name.Substring(name.IndexOf("."c) + 1)
            If Not fields.TemplateTable.Columns.Contains(column) Then Return False
            dc = fields.TemplateTable.Columns(column)
            Return True
        End Function
    End Module
End Namespace
