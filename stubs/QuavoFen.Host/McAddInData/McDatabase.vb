' Stand-in for the host's database: a folder under the user's data folder whose Database.xml lists the folders
' and records (the tree of data nodes) and the storage method of each data type; stored data and copies are
' files in the folder.
Imports System.Xml.Linq

Namespace McAddInData
    Public Class McDatabase
        Private ReadOnly _types As New Dictionary(Of String, McDataType)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Opens the database in the folder (an empty one when it has no Database.xml yet); images are stored as file data.</summary>
        Public Sub New(ByVal name As String, ByVal folder As String)
            Me.Name = name
            Me.Folder = folder
            Root = New McDataNode(Me, Nothing, "", McDataNode.FolderType)
            _types("McImage") = New McDataType("McImage", McDataManager.StoreFileData)
            If Not IO.File.Exists(RecordsFile) Then Return
            Dim doc As XDocument = XDocument.Load(RecordsFile)
            For Each t As XElement In doc.Root.Elements("Type")
                _types(CStr(t.@name)) = New McDataType(CStr(t.@name), CInt(t.@storage))
            Next
            LoadNodes(doc.Root, Root)
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Folder As String
        Public ReadOnly Property Root As McDataNode

        ''' <summary>The data type of that name the database holds, or Nothing.</summary>
        Public ReadOnly Property Types(ByVal typeName As String) As McDataType
            Get
                Dim t As McDataType = Nothing
                _types.TryGetValue(typeName, t)
                Return t
            End Get
        End Property

        Private ReadOnly Property RecordsFile As String
            Get
                Return IO.Path.Combine(Folder, "Database.xml")
            End Get
        End Property

        Private Sub LoadNodes(ByVal parentElement As XElement, ByVal parent As McDataNode)
            For Each e As XElement In parentElement.Elements("Node")
                Dim node As New McDataNode(Me, parent, CStr(e.@name), CStr(e.@type)) With {
                    .StorageMethod = CInt(If(e.@storage, "0")), .File = If(e.@file, ""), .Added = If(e.Attribute("added") Is Nothing, Nothing, CType(e.Attribute("added"), DateTime))}
                parent.Children.Add(node)
                LoadNodes(e, node)
            Next
        End Sub

        Private Function SaveNode(ByVal node As McDataNode) As XElement
            Dim e As New XElement("Node", New XAttribute("name", node.Name), New XAttribute("type", node.TypeName))
            If node.TypeName <> McDataNode.FolderType Then
                e.Add(New XAttribute("storage", node.StorageMethod), New XAttribute("file", node.File), New XAttribute("added", node.Added))
            End If
            e.Add(node.Children.Select(AddressOf SaveNode))
            Return e
        End Function

        ''' <summary>Writes the folders, records and types to Database.xml.</summary>
        Friend Sub Save()
            IO.Directory.CreateDirectory(Folder)
            Dim doc As New XElement("Database", New XAttribute("name", Name),
                                    _types.Values.Select(Function(t) New XElement("Type", New XAttribute("name", t.Name), New XAttribute("storage", t.StorageMethod))),
                                    Root.Children.Select(AddressOf SaveNode))
            doc.Save(RecordsFile)
        End Sub
    End Class
End Namespace
