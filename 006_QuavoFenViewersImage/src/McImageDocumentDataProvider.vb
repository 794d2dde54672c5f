' Supplies the image viewer's data provider, which exposes no schema. Schema, ActiveSchema and
' TemplateDataSet return Nothing, column queries give no description or image, and RefreshSchema
' does nothing. The only working member is DataAdapter, which resolves an adapter type from a
' fixed assembly-qualified name and keeps the first instance it manages to create.
Imports QuavoFen.IQL.Application
Imports System.Data

Public Class McImageDocumentDataProvider
    Implements IMcDataProvider

    Private _dataAdapter As IDataAdapter = Nothing
    Public Event CollectData As IMcDataProvider.CollectDataEventHandler Implements IMcDataProvider.CollectData
    Public ReadOnly Property ActiveSchema(Optional ByVal selData As McSelectedData = Nothing) As DataSet Implements IMcDataProvider.ActiveSchema
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DataAdapter() As IDataAdapter Implements IMcDataProvider.DataAdapter
        Get
            ' The adapter is created lazily. If the type cannot be resolved, the field stays
            ' Nothing and the lookup is tried again on every access.
            If _dataAdapter Is Nothing Then
                ' Passing False makes an unresolved name return Nothing instead of throwing.
                Dim adapterType As Type = Type.GetType(DataAdapterClassName, False)
                If Not adapterType Is Nothing Then
                    ' This call needs a public parameterless constructor. Assigning the Object
                    ' result to the IDataAdapter field throws InvalidCastException if the type
                    ' does not implement that interface.
                    _dataAdapter = Activator.CreateInstance(adapterType)
                End If
            End If
            Return _dataAdapter
        End Get
    End Property


    Public ReadOnly Property DataAdapterClassName() As String Implements IMcDataProvider.DataAdapterClassName
        Get
            ' The ", assembly" suffix lets Type.GetType load the type from that named assembly,
            ' not only from the calling assembly.
            Return "QuavoFen.Viewers.Image.DataAdapter, QuavoFen.Viewers.Image"
        End Get
    End Property

    Public ReadOnly Property DisplayName() As String Implements IMcDataProvider.DisplayName
        Get
            Return My.Resources.sImage
        End Get
    End Property

    Public Function GetDataColumnDescription(col As System.Data.DataColumn) As String Implements IMcDataProvider.GetDataColumnDescription
        Return ""
    End Function

    Public Function GetDataColumnImage(col As System.Data.DataColumn, Optional bBigElseSmall As Boolean = False) As System.Drawing.Image Implements IMcDataProvider.GetDataColumnImage
        Return Nothing
    End Function

    Public ReadOnly Property Name() As String Implements IMcDataProvider.Name
        Get
            ' This uses the runtime type, so a derived class reports its own name.
            Return Me.GetType().Name
        End Get
    End Property

    Public Sub RefreshSchema(ByVal selData As McSelectedData,Optional Flags As IMcDataProvider.eSchemaAction = Nothing) Implements IMcDataProvider.RefreshSchema
    End Sub

    Public ReadOnly Property Schema() As DataSet Implements IMcDataProvider.Schema
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TemplateDataSet() As DataSet Implements IMcDataProvider.TemplateDataSet
        Get
            Return Nothing
        End Get
    End Property

End Class
