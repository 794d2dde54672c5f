' Stand-in for DevComponents.DotNetBar.Bar: a tool bar that shows its items in a row.
Namespace DevComponents.DotNetBar
    Public Class Bar
        Inherits System.Windows.Forms.FlowLayoutPanel
        Implements System.ComponentModel.ISupportInitialize

        Public Sub New()
            Items = New SubItemsCollection(Me)
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
        ''' <summary>
        ''' These four settings are only kept in this stub and change nothing in the panel's layout
        ''' or drawing, unlike DotNetBar, where the bar docks, stretches, draws its style and
        ''' smooths its text by them.
        ''' </summary>
        Public Property AntiAlias As Boolean
        Public Property DockSide As eDockSide
        Public Property Stretch As Boolean
        Public Property Style As eDotNetBarStyle

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
        ''' <summary>The tab strip of a dock bar's documents.</summary>
        Public Property DockTabControl As TabStrip
        Public Property BarType As eBarType
        Public Property DisplayMoreItemsOnMenu As Boolean
        Public Property DockOrientation As eOrientation
        Public Property LayoutType As eLayoutType
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
    End Class
End Namespace
