' Stand-in for the host's data provider interface (the data explorer's sources).
Imports System.Data

Namespace QuavoFen.IQL.Application
    Public Interface IMcDataProvider
        Enum eSchemaAction
            None = 0
        End Enum

        ReadOnly Property ActiveSchema(Optional ByVal selData As McSelectedData = Nothing) As DataSet
        Event CollectData(ByVal obj As IMcDataProvider)
        ReadOnly Property DataAdapter As IDataAdapter
        ReadOnly Property DataAdapterClassName As String
        ReadOnly Property DisplayName As String
        Function GetDataColumnDescription(ByVal col As DataColumn) As String
        Function GetDataColumnImage(ByVal col As DataColumn, Optional ByVal bBigElseSmall As Boolean = False) As System.Drawing.Image
        ReadOnly Property Name As String
        Sub RefreshSchema(ByVal selData As McSelectedData, Optional ByVal Flags As eSchemaAction = 0)
        ReadOnly Property Schema As DataSet
        ReadOnly Property TemplateDataSet As DataSet
    End Interface
End Namespace
