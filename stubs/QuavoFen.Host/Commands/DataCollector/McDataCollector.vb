' Stand-in for the host's data collector (McApplication.DataCollector, behind the
' "Measure.Data.Collector.*" commands): the data collected from the application's data providers,
' in one DataSet. A collection adds the image's row to the "Image" table (ID, Name, Frame) and fills,
' through each provider's data adapter, the tables and columns on the collector's list for that
' provider (its active schema, taken by Sync), their rows tied to the image's row.
Imports System.Data
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.DataCollector
    Public Class McDataCollector

        ''' <summary>The collected data.</summary>
        Public ReadOnly Property Data As New DataSet("DataCollector")

        ''' <summary>The collector's list of measurements: by provider name, the tables and columns collected from it.</summary>
        Public ReadOnly Property Measurements As New Dictionary(Of String, DataSet)(StringComparer.OrdinalIgnoreCase)

        Private _autoCollect As Boolean
        ''' <summary>Whether data is collected whenever a provider asks for it (raises CollectData).</summary>
        Public Property AutoCollect As Boolean
            Get
                Return _autoCollect
            End Get
            Set(ByVal value As Boolean)
                If value = _autoCollect Then Return
                _autoCollect = value
                For Each p As IMcDataProvider In McApplication.ThisApplication.DataProviders
                    If value Then AddHandler p.CollectData, AddressOf OnCollectData Else RemoveHandler p.CollectData, AddressOf OnCollectData
                Next
            End Set
        End Property

        Private Sub OnCollectData(ByVal provider As IMcDataProvider)
            Dim im As QuavoFen.IQL.Engine.McImage = McApplication.ThisApplication.ActiveImage
            If im IsNot Nothing Then Collect(im)
        End Sub

        ''' <summary>Collects the data of the image (its active frame) from the providers on the list.</summary>
        Public Sub Collect(ByVal image As QuavoFen.IQL.Engine.McImage)
            Dim images As DataTable = Data.Tables("Image")
            If images Is Nothing Then
                images = Data.Tables.Add("Image")
                images.Columns.Add("ID", GetType(Integer))
                images.Columns.Add("Name", GetType(String))
                images.Columns.Add("Frame", GetType(Integer))
            End If
            images.Rows.Add(images.Rows.Count + 1, image.Name, image.ActiveFrameIndex)
            For Each p As IMcDataProvider In McApplication.ThisApplication.DataProviders
                Dim template As DataSet = Nothing
                Dim adapter As IDictionary(Of String, Object) = TryCast(p.DataAdapter, IDictionary(Of String, Object))
                If adapter Is Nothing OrElse Not Measurements.TryGetValue(p.Name, template) Then Continue For
                adapter("TemplateObject") = template
                adapter("FromTablename") = "Image"
                adapter("From") = image.Name
                CType(adapter, IDataAdapter).Fill(Data)
            Next
        End Sub
    End Class
End Namespace
