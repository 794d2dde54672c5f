' Stand-in for DevComponents.DotNetBar.ItemContainer: an item that shows its items in a row (or a column).
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' Of the layout settings, only LayoutOrientation takes effect, by setting the flow panel's
    ''' direction; ItemSpacing, the alignments, ResizeItemsToFit and the styles are only stored.
    ''' </summary>
    Public Class ItemContainer
        Inherits BaseItem

        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public ReadOnly Property TitleStyle As New ElementStyle()
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment
        Public Property ItemSpacing As Integer
        Public Property Style As eDotNetBarStyle

        Public Property LayoutOrientation As eOrientation
            Get
                Return If(CType(ItemControl, FlowLayoutPanel).FlowDirection = FlowDirection.TopDown, eOrientation.Vertical, eOrientation.Horizontal)
            End Get
            Set(ByVal value As eOrientation)
                CType(ItemControl, FlowLayoutPanel).FlowDirection = If(value = eOrientation.Vertical, FlowDirection.TopDown, FlowDirection.LeftToRight)
            End Set
        End Property
        Public Property VerticalItemAlignment As eVerticalItemsAlignment
        Public Property ResizeItemsToFit As Boolean = True
    End Class
End Namespace
