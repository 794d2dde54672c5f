' Stand-in for DevComponents.DotNetBar.RibbonBarMergeContainer: ribbon bars that a view merges
' into the application ribbon as a tab of their own while it is active.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class RibbonBarMergeContainer
        Inherits RibbonPanel

        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property RibbonTabText As String = ""
        ''' <summary>The tab of the merged bars (Nothing while not merged).</summary>
        Public ReadOnly Property RibbonTabItem As RibbonTabItem
        Public Property Style As New ElementStyle()
        Public Property StyleMouseDown As New ElementStyle()
        Public Property StyleMouseOver As New ElementStyle()

        ''' <summary>Moves the ribbon bars into a new tab of the ribbon and selects it.</summary>
        Public Sub MergeRibbonBars(ByVal ribbon As RibbonControl)
            _RibbonTabItem = New RibbonTabItem()
            RibbonTabItem.Text = RibbonTabText
            For Each bar As Control In Controls.OfType(Of RibbonBar)().Reverse().ToList()
                RibbonTabItem.Panel.Controls.Add(bar)
            Next
            ribbon.Items.Add(RibbonTabItem)
            ribbon.SelectedRibbonTabItem = RibbonTabItem
        End Sub

        ''' <summary>Takes the tab out of the ribbon and the bars back (disposing the tab's panel).</summary>
        Public Sub RemoveMergedRibbonBars(ByVal ribbon As RibbonControl)
            If RibbonTabItem Is Nothing Then Return
            ribbon.Items.Remove(RibbonTabItem)
            If ribbon.SelectedRibbonTabItem Is RibbonTabItem Then ribbon.SelectFirstVisibleRibbonTab()
            ' Back in the order they were taken (the next merge takes them reversed again); the tab's panel, dropped, goes.
            For Each bar As Control In RibbonTabItem.Panel.Controls.OfType(Of Control)().Reverse().ToList()
                Controls.Add(bar)
            Next
            RibbonTabItem.Panel.Dispose()
            _RibbonTabItem = Nothing
        End Sub
        ''' <summary>Disposed while merged (its view's window went first), the container takes its bars in the ribbon's tab along.</summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso RibbonTabItem IsNot Nothing Then
                For Each bar As Control In RibbonTabItem.Panel.Controls.OfType(Of Control)().ToList()
                    bar.Dispose()
                Next
            End If
            MyBase.Dispose(disposing)
        End Sub
        Public Property CanvasColor As System.Drawing.Color
        ''' <summary>The tab group of the ribbon the merged tab joins.</summary>
        Public Property MergeRibbonGroupName As String = ""
        Public Property AutoActivateTab As Boolean = True
    End Class
End Namespace
