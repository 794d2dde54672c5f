' Stand-in for the host's ribbon: its tabs by name (visibility), and the recent documents list.
Namespace QuavoFen.IQL.Application
    Public Class McRibbon
        Public ReadOnly Property Items As New McRibbonItems()
        Public Property TabGroupsVisible As Boolean
        Public ReadOnly Property RecentDocuments As New List(Of String)

        Public Sub RecalcLayout()
        End Sub

        Public Sub AddToRecentDocuments(ByVal file As String)
            RecentDocuments.Remove(file)
            RecentDocuments.Insert(0, file)
        End Sub
    End Class
End Namespace
