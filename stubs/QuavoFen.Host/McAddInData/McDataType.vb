' Stand-in for the host's data type of a database: the type's name and how the database stores its data.
Namespace McAddInData
    Public Class McDataType
        Public Sub New(ByVal name As String, ByVal storageMethod As Integer)
            Me.Name = name
            Me.StorageMethod = storageMethod
        End Sub

        Public ReadOnly Property Name As String

        ''' <summary>The storage method used when data is added without one (McDataManager's flags).</summary>
        Public Property StorageMethod As Integer
    End Class
End Namespace
