' Stand-in for the host's data template fields: the columns a data collector's template table asks
' a provider for. A template with columns is inclusive: only the columns it names are filled.
Imports System.Data

Namespace QuavoFen.Utilities.SystemEx.DataAdapterHelpers
    Public Class DataTemplateFields
        Public Sub New(ByVal tableName As String, ByVal template As DataSet)
            TemplateTable = template.Tables(tableName)
            If TemplateTable IsNot Nothing AndAlso TemplateTable.Columns.Count > 0 Then
                Include = (From c As DataColumn In TemplateTable.Columns Select c.ColumnName).ToList()
            End If
        End Sub

        Public ReadOnly Property TemplateTable As DataTable

        ''' <summary>The column names the template asks for (Nothing when it names none).</summary>
        Public ReadOnly Property Include As List(Of String)

        Public ReadOnly Property Inclusive As Boolean
            Get
                Return TemplateTable IsNot Nothing
            End Get
        End Property
    End Class
End Namespace
