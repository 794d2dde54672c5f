' Stand-in for DevComponents.DotNetBar.RibbonControl: the ribbon of tabs; the selected tab's bars are shown.
' A container, it keeps the record of its own control used last: a band taken away while a document window has the
' focus then moves it nowhere (Mono would select the main window's next control, activating its first document window).
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class RibbonControl
        Inherits ContainerControl

        Public Sub New()
            Dock = DockStyle.Top
            Height = 110
            Dim home As New RibbonTabItem With {.Name = "Home", .Text = "Home"}
            Items.Add(home)
            SelectedRibbonTabItem = home
        End Sub

        Public ReadOnly Property Items As New RibbonItems()

        Public Event SelectedRibbonTabChanged As EventHandler

        Private _selected As RibbonTabItem
        Public Property SelectedRibbonTabItem As RibbonTabItem
            Get
                Return _selected
            End Get
            Set(ByVal value As RibbonTabItem)
                If _selected Is value Then Return
                _selected = value
                Controls.Clear()
                If value IsNot Nothing Then Controls.Add(value.Panel)
                ' The band is as tall as the tab's tallest bar, with room for the panel's scroll bar.
                Height = Math.Max(110, If(value Is Nothing, 0, value.Panel.PreferredSize.Height + SystemInformation.HorizontalScrollBarHeight))
                RaiseEvent SelectedRibbonTabChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub SelectFirstVisibleRibbonTab()
            SelectedRibbonTabItem = Items.OfType(Of RibbonTabItem)().FirstOrDefault(Function(t) t.Visible)
        End Sub
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property KeyTipsFont As System.Drawing.Font
        Public Property Style As eDotNetBarStyle
        Public ReadOnly Property SystemText As New RibbonSystemText()
        Public Property TabGroupHeight As Integer
    End Class

    ''' <summary>The tabs of a ribbon, also found by name.</summary>
    Public Class RibbonItems
        Inherits System.Collections.ObjectModel.Collection(Of BaseItem)

        Public Overloads Function Contains(ByVal name As String) As Boolean
            Return Me.Any(Function(i) i.Name = name)
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As BaseItem
            Get
                Return Me.FirstOrDefault(Function(i) i.Name = name)
            End Get
        End Property
        Public Sub AddRange(ByVal items As BaseItem())
            For Each i As BaseItem In items
                Add(i)
            Next
        End Sub
    End Class
End Namespace
