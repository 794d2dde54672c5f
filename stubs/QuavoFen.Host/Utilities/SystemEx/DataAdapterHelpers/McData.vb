' Stand-in for the host's data-collector helpers: tables and columns of a data set, made once by name.
Imports System.Data

Namespace QuavoFen.Utilities.SystemEx.DataAdapterHelpers
    Public NotInheritable Class McData
        ''' <summary>The table of the name (made when missing).</summary>
        Public Shared Function AddOrGet(ByVal tables As DataTableCollection, ByVal name As String, ByVal template As Object) As DataTable
            If tables.Contains(name) Then Return tables(name)
            Return tables.Add(name)
        End Function

        ''' <summary>The column of the name (made of the type when missing).</summary>
        Public Shared Function AddOrGet(ByVal columns As DataColumnCollection, ByVal name As String, ByVal type As Type, ByVal template As Object) As DataColumn
            If columns.Contains(name) Then Return columns(name)
            Return columns.Add(name, If(type, GetType(Object)))
        End Function

        ''' <summary>The table's caption, kept in its extended properties.</summary>
        Public Shared Sub SetCaption(ByVal table As DataTable, ByVal caption As String)
            table.ExtendedProperties("Caption") = caption
        End Sub
    End Class
End Namespace
