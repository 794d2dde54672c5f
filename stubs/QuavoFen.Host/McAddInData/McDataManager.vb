' Stand-in for the host's data manager (the "DataManager" operator of its McAddInData.McDataManager add-in): an
' image database kept under the user's data folder, the folder that new data goes to (the target), the folder
' selected in the database explorer, and how each database stores each type of data.
Namespace McAddInData
    Public Class McDataManager
        ''' <summary>The storage methods of a data node (the host's flags): the file's path, the file's data, a copy of the file.</summary>
        Friend Const StoreFilepath As Integer = &H10000
        Friend Const StoreFileData As Integer = &H20000
        Friend Const StoreCopyFileName As Integer = &H40000

        ''' <summary>Opens (or makes) the database "Images" in the folder; target and selection start at its root.</summary>
        Public Sub New(ByVal folder As String)
            Databases.Add(New McDatabase("Images", IO.Path.Combine(folder, "Images")))
            TargetDataNodes = New McDataNodes(Me, Databases(0).Root)
            SelectedDataNodes = New McDataNodes(Me, Databases(0).Root)
        End Sub

        Public ReadOnly Property Databases As New List(Of McDatabase)

        ''' <summary>Where new data goes.</summary>
        Public ReadOnly Property TargetDataNodes As McDataNodes

        ''' <summary>The node selected in the database explorer.</summary>
        Public ReadOnly Property SelectedDataNodes As McDataNodes

        ''' <summary>How the database stores data of the type (a storage method); 0 when it has no such type.</summary>
        Public Function GetStorageMethod(ByVal databaseName As String, ByVal typeName As String) As Integer
            Dim db As McDatabase = Databases.FirstOrDefault(Function(d) String.Equals(d.Name, databaseName, StringComparison.OrdinalIgnoreCase))
            If db Is Nothing OrElse db.Types(typeName) Is Nothing Then Return 0
            Return db.Types(typeName).StorageMethod
        End Function

        ''' <summary>The node at a full path ("Database\Folder\Sub", as McDataNode.Path(True) gives it), or Nothing.</summary>
        Public Function FindNode(ByVal path As String) As McDataNode
            Dim parts As String() = path.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
            If parts.Length = 0 Then Return Nothing
            Dim db As McDatabase = Databases.FirstOrDefault(Function(d) String.Equals(d.Name, parts(0), StringComparison.OrdinalIgnoreCase))
            If db Is Nothing Then Return Nothing
            Dim node As McDataNode = db.Root
            For Each part As String In parts.Skip(1)
                Dim childName As String = part
                node = node.Children.FirstOrDefault(Function(c) String.Equals(c.Name, childName, StringComparison.OrdinalIgnoreCase))
                If node Is Nothing Then Return Nothing
            Next
            Return node
        End Function
    End Class
End Namespace
