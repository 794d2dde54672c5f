' Stand-in for the host's list of data nodes (the data manager's target or selection): its current node, and
' adding data there, stored as the storage method says.
Imports QuavoFen.IQL.Engine

Namespace McAddInData
    Public Class McDataNodes
        Private ReadOnly _manager As McDataManager

        Public Sub New(ByVal manager As McDataManager, ByVal node As McDataNode)
            _manager = manager
            Current = New McDataNodeItem(node)
        End Sub

        Public ReadOnly Property Current As McDataNodeItem

        ''' <summary>
        ''' Adds an image as a record of the current folder (the folder of the current record) under its name, stored
        ''' as the storage method says (0: as the database stores images): its file data, written in the format of the
        ''' image's "Storage" stream (TIFF without one); its file's path; or a copy of its file. Returns the record.
        ''' </summary>
        Public Function AddObject(ByVal data As Object, Optional ByVal name As String = "", Optional ByVal storageMethod As Integer = 0) As McDataNode
            Dim folder As McDataNode = Current.Node
            If folder Is Nothing Then Throw New InvalidOperationException("No current data node")
            If folder.TypeName <> McDataNode.FolderType Then folder = folder.Parent
            Dim image As McImage = CType(data, McImage)
            If name = "" Then name = image.Name
            If storageMethod = 0 Then storageMethod = _manager.GetStorageMethod(folder.Database.Name, "McImage")
            Dim file As String
            Select Case storageMethod
                Case McDataManager.StoreFilepath, McDataManager.StoreCopyFileName
                    If image.FileName = "" OrElse Not IO.File.Exists(image.FileName) Then Throw New InvalidOperationException("The image " & image.Name & " has no file")
                    file = image.FileName
                    If storageMethod = McDataManager.StoreCopyFileName Then
                        Dim copy As String = NewFile(folder, IO.Path.GetFileNameWithoutExtension(file), IO.Path.GetExtension(file))
                        IO.File.Copy(file, copy)
                        file = copy
                    End If
                Case Else
                    storageMethod = McDataManager.StoreFileData
                    Dim stream As QuavoFen.IQL.ObjectManager.McObject = McEngine.Instance.McObjects("Storage", McEngine.Instance.McObject(image))
                    Dim format As String = If(stream Is Nothing, "tif", CType(stream.Value, QuavoFen.IQL.IO.McStream).Format)
                    file = NewFile(folder, IO.Path.GetFileNameWithoutExtension(name), "." & format.TrimStart("*"c, "."c))
                    Dim stored As New McImage(name, image.Bitmaps.ToArray())
                    stored.SaveAs(file)
            End Select
            Dim node As New McDataNode(folder.Database, folder, name, "McImage") With {.StorageMethod = storageMethod, .File = file, .Added = DateTime.Now}
            folder.Children.Add(node)
            folder.Database.Save()
            Return node
        End Function

        ''' <summary>A file name in the folder's directory not yet taken: name.ext, else name_2.ext, ...</summary>
        Private Shared Function NewFile(ByVal folder As McDataNode, ByVal name As String, ByVal ext As String) As String
            IO.Directory.CreateDirectory(folder.Folder)
            Dim file As String = IO.Path.Combine(folder.Folder, name & ext)
            Dim n As Integer = 1
            While IO.File.Exists(file)
                n += 1
                file = IO.Path.Combine(folder.Folder, name & "_" & n & ext)
            End While
            Return file
        End Function
    End Class
End Namespace
