' Stand-in for the host's ribbon: the quick access toolbar's items, and the binding of item Tags to commands; the
' recent documents; the ribbon control that views merge their tabs into.
Imports System.Windows.Forms
Imports DevComponents.DotNetBar

Namespace QuavoFen.IQL.Application
    Public Class McRibbon
        Inherits DevComponents.DotNetBar.RibbonControl
        Public ReadOnly Property RecentDocuments As New List(Of String)

        Public Sub AddToRecentDocuments(ByVal path As String, Optional ByVal pinned As Boolean = False)
            RecentDocuments.Remove(path)
            RecentDocuments.Insert(0, path)
        End Sub

        ''' <summary>Items the user put on the quick access toolbar, by name.</summary>
        Public ReadOnly Property QuickToolbarItems As New QuickToolbarItemCollection()

        Public Class QuickToolbarItemCollection
            Inherits System.Collections.ObjectModel.KeyedCollection(Of String, BaseItem)

            Protected Overrides Function GetKeyForItem(ByVal item As BaseItem) As String
                Return item.Name
            End Function
        End Class

        ''' <summary>Binds every item under the control whose Tag names a command of the application to that command.</summary>
        Public Shared Sub ConvertTreeTagsToCommands(ByVal root As Control)
            Dim app As McApplication = McApplication.ThisApplication
            For Each c As Control In root.Controls
                Dim items As SubItemsCollection = TryCast(If(TryCast(c, RibbonBar)?.Items, TryCast(c, Bar)?.Items), SubItemsCollection)
                If items IsNot Nothing Then BindItems(app, items)
                ConvertTreeTagsToCommands(c)
            Next
        End Sub

        Private Shared Sub BindItems(ByVal app As McApplication, ByVal items As SubItemsCollection)
            For Each i As BaseItem In items
                Dim name As String = TryCast(i.Tag, String)
                If Not String.IsNullOrEmpty(name) AndAlso app.Commands.Exists(name) Then i.Command = app.Commands(name)
                BindItems(app, i.SubItems)
            Next
        End Sub

        ''' <summary>The ribbon's tabs by name (their visibility).</summary>
        Public ReadOnly Property Items As New McRibbonItems()
        Public Property TabGroupsVisible As Boolean

        Public Sub RecalcLayout()
        End Sub
        ''' <summary>Whether a view's merged (contextual) tab is selected when it is merged.</summary>
        Public Property ActivateContextualTab As Boolean
        ''' <summary>Whether the ribbon tells merged views of tab changes.</summary>
        Public Property MonitorTabChange As Boolean
        Private ReadOnly _merged As New Dictionary(Of DevComponents.DotNetBar.RibbonBarMergeContainer, String)

        ''' <summary>The tab groups of the ribbon by name (Nothing when there is none of the name).</summary>
        Public ReadOnly Property TabGroups(ByVal name As String) As Object
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>Merges a view's ribbon bars as a tab (shown and selected) after the named one.</summary>
        Public Sub MergeRibbonBars(ByVal container As DevComponents.DotNetBar.RibbonBarMergeContainer, ByVal afterTab As String)
            _merged(container) = afterTab
            container.MergeRibbonBars(Me)
        End Sub

        Public Sub RemoveMergedRibbonBars(ByVal container As DevComponents.DotNetBar.RibbonBarMergeContainer)
            _merged.Remove(container)
            container.RemoveMergedRibbonBars(Me)
        End Sub

        ''' <summary>The merged ribbon bars (and the tab each follows).</summary>
        Public ReadOnly Property MergedRibbonBars As Dictionary(Of DevComponents.DotNetBar.RibbonBarMergeContainer, String)
            Get
                Return _merged
            End Get
        End Property
        ''' <summary>Adds files to the recent documents.</summary>
        Public Sub AddToRecentDocuments(ByVal paths As String())
            For Each p As String In paths
                AddToRecentDocuments(p)
            Next
        End Sub
    End Class
End Namespace
