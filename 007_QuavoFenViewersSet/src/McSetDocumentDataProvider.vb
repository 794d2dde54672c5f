' Supplies an image-set data provider: it creates its data adapter by reflection from a fixed type
' name and caches it, while its schema, template and column members return empty results.
Imports QuavoFen.IQL.Application
Imports System.Data

Public Class McSetDocumentDataProvider
    Implements IMcDataProvider

    Public ReadOnly Property ActiveSchema(Optional selData As McSelectedData = Nothing) As DataSet Implements IMcDataProvider.ActiveSchema
        Get
            Return Nothing
        End Get
    End Property

    Public Event CollectData As IMcDataProvider.CollectDataEventHandler Implements IMcDataProvider.CollectData
    ''' <summary>
    ''' Holds the adapter once it is created; it stays Nothing as long as the type name cannot be
    ''' resolved.
    ''' </summary>
    Private _dataAdapter As IDataAdapter = Nothing
    Public ReadOnly Property DataAdapter As IDataAdapter Implements IMcDataProvider.DataAdapter
        Get
            If _dataAdapter Is Nothing Then
                ' Passing False makes GetType return Nothing instead of throwing when the type or
                ' its assembly cannot be found, so the property then returns Nothing and tries
                ' again on the next read.
                Dim tp As Type = Type.GetType(DataAdapterClassName, False)
                If tp IsNot Nothing Then
                    ' The type needs a public parameterless constructor, and CType throws if the
                    ' created object does not implement IDataAdapter.
                    _dataAdapter = CType(Activator.CreateInstance(tp), IDataAdapter)
                End If
            End If
            Return _dataAdapter
        End Get
    End Property

    Public ReadOnly Property DataAdapterClassName As String Implements IMcDataProvider.DataAdapterClassName
        Get
            ' This is an assembly-qualified name, so GetType can load the type from the named
            ' assembly and not only from this one.
            Return "QuavoFen.Viewers.Image.DataAdapter, QuavoFen.Viewers.Image"
        End Get
    End Property

    Public ReadOnly Property DisplayName As String Implements IMcDataProvider.DisplayName
        Get
            Return My.Resources.sImageSet
        End Get
    End Property

    Public Function GetDataColumnDescription(col As DataColumn) As String Implements IMcDataProvider.GetDataColumnDescription
        Return ""
    End Function

    Public Function GetDataColumnImage(col As DataColumn, Optional bBigElseSmall As Boolean = False) As System.Drawing.Image Implements IMcDataProvider.GetDataColumnImage
        Return Nothing
    End Function

    Public ReadOnly Property Name As String Implements IMcDataProvider.Name
        Get
            ' Uses the runtime type, so a subclass reports its own name.
            Return Me.GetType.Name
        End Get
    End Property

    Public Sub RefreshSchema(selData As McSelectedData, Optional Flags As IMcDataProvider.eSchemaAction = Nothing) Implements IMcDataProvider.RefreshSchema

    End Sub

    Public ReadOnly Property Schema As System.Data.DataSet Implements IMcDataProvider.Schema
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TemplateDataSet As System.Data.DataSet Implements IMcDataProvider.TemplateDataSet
        Get
            Return Nothing
        End Get
    End Property
End Class
