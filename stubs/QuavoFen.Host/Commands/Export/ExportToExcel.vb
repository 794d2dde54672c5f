' Stand-in for the host's export of tables to Excel (there is no Excel here): the tables are written
' as tab-separated text to the file (or to a new file in the temporary folder), side by side or one
' under the other.
Imports System.Data
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Export
    Public Class ExportToExcel
        Inherits McCommandExtended

        Public Enum ExportDirection
            Vertical = 0
            Horizontal = 1
        End Enum

        <Flags>
        Public Enum ExportOptions
            None = 0
        End Enum

        Public ReadOnly Property Input As New McCommandInputArgument(Me)
        Public ReadOnly Property Input2 As New McCommandInputArgument(Me)
        Public Property Direction As ExportDirection
        Public Property ColumnHeaders As Boolean = True
        Public Property RowHeaders As Boolean
        Public Property ColumnHeaders2 As Boolean = True
        Public Property RowHeaders2 As Boolean
        Public Property SpecialGroupFormating As Boolean
        Public Property FileName As String = ""
        Public Property Options As ExportOptions
        Public Property Visible As Boolean = True

        ''' <summary>The file written by the last run.</summary>
        Public Property WrittenFile As String

        Private Shared Function Lines(ByVal table As Object, ByVal headers As Boolean) As List(Of String)
            Dim res As New List(Of String)
            Dim dt As DataTable = TryCast(table, DataTable)
            If dt Is Nothing Then
                If table IsNot Nothing Then res.AddRange(table.ToString().Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None))
                Return res
            End If
            If headers Then res.Add(String.Join(vbTab, dt.Columns.Cast(Of DataColumn)().Select(Function(c) c.Caption)))
            For Each r As DataRow In dt.Rows
                res.Add(String.Join(vbTab, r.ItemArray.Select(Function(v) Convert.ToString(v))))
            Next
            Return res
        End Function

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            MyBase.OnExecuted(commandSource, e)
            Dim tables As IList = If(TypeOf Input2.Value Is IList AndAlso Not TypeOf Input2.Value Is Array, CType(Input2.Value, IList), New Object() {Input2.Value})
            Dim blocks As New List(Of List(Of String))
            For i As Integer = 0 To tables.Count - 1
                blocks.Add(Lines(tables(i), If(i = 0, ColumnHeaders, ColumnHeaders2)))
            Next
            Dim outLines As New List(Of String)
            If TypeOf Input.Value Is String AndAlso CStr(Input.Value) <> "" Then outLines.Add(CStr(Input.Value))
            If Direction = ExportDirection.Horizontal Then
                For r As Integer = 0 To blocks.Max(Function(b) b.Count) - 1
                    outLines.Add(String.Join(vbTab & vbTab, blocks.Select(Function(b) If(r < b.Count, b(r), ""))))
                Next
            Else
                For Each b As List(Of String) In blocks
                    outLines.AddRange(b)
                    outLines.Add("")
                Next
            End If
            WrittenFile = If(String.IsNullOrEmpty(FileName), System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Export" & DateTime.Now.Ticks & ".xls"), FileName)
            System.IO.File.WriteAllLines(WrittenFile, outLines)
        End Sub
    End Class
End Namespace
