' Stand-in for the host's ribbon service: the recent documents list; the ribbon that views merge their tabs into.
Namespace QuavoFen.IQL.Application
    Public Class McRibbon
        Inherits DevComponents.DotNetBar.RibbonControl
        Public ReadOnly Property RecentDocuments As New List(Of String)

        Public Sub AddToRecentDocuments(ByVal path As String, Optional ByVal pinned As Boolean = False)
            RecentDocuments.Remove(path)
            RecentDocuments.Insert(0, path)
        End Sub
    End Class
End Namespace
