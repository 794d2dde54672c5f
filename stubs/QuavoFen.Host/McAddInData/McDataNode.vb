' Stand-in for the host's data node: a folder of a database, or a data record in one (an image, with how it is
' stored and the file that holds it).
Namespace McAddInData
    Public Class McDataNode
        Public Const FolderType As String = "Folder"

        Public Sub New(ByVal database As McDatabase, ByVal parent As McDataNode, ByVal name As String, ByVal typeName As String)
            Me.Database = database
            Me.Parent = parent
            Me.Name = name
            Me.TypeName = typeName
        End Sub

        Public ReadOnly Property Database As McDatabase
        Public ReadOnly Property Parent As McDataNode
        Public ReadOnly Property Name As String

        ''' <summary>"Folder", or the data type of a record ("McImage").</summary>
        Public ReadOnly Property TypeName As String

        ''' <summary>How a record's data is stored (McDataManager's flags).</summary>
        Public Property StorageMethod As Integer

        ''' <summary>A record's file: the stored data or copy in the database folder, or the original file.</summary>
        Public Property File As String = ""

        Public Property Added As DateTime
        Public ReadOnly Property Children As New List(Of McDataNode)

        ''' <summary>The folder on disk that holds the node's stored files.</summary>
        Friend ReadOnly Property Folder As String
            Get
                Return If(Parent Is Nothing, Database.Folder, IO.Path.Combine(Parent.Folder, Name))
            End Get
        End Property

        ''' <summary>The path in the database ("Folder\Sub"); with full, after the database's name.</summary>
        Public Function Path(Optional ByVal full As Boolean = False) As String
            Dim p As String = If(Parent Is Nothing, "", Parent.Path(False) & If(Parent.Parent Is Nothing, "", "\") & Name)
            Return If(full, Database.Name & "\" & p, p)
        End Function
    End Class
End Namespace
