' Stand-in for DevComponents.DotNetBar.RibbonBar: a ribbon group that lays out its items (rows stacked when vertical), in a ribbon with its title under them.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' The bar is a flow layout panel, and LayoutOrientation maps to its flow direction.
    ''' ItemSpacing is kept in Padding, so it pads the bar's edges rather than the gaps between
    ''' items; the bottom padding also holds the title strip. For example, with spacing 3 and a
    ''' 17-pixel title, the bottom padding is 20. The overflow, customizing, drag-and-drop, fade and
    ''' style properties are only stored, and BeginInit and EndInit do nothing.
    ''' </summary>
    Public Class RibbonBar
        Inherits FlowLayoutPanel
        Implements System.ComponentModel.ISupportInitialize

        Public Sub New()
            Items = New SubItemsCollection(Me)
            AutoSize = True
            WrapContents = False
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
        Public Property AutoOverflowEnabled As Boolean
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property LicenseKey As String = ""
        Public Property OverflowButtonImage As System.Drawing.Image
        Public Property Style As eDotNetBarStyle
        Public Property VerticalItemAlignment As eVerticalItemsAlignment
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public ReadOnly Property BackgroundMouseOverStyle As New ElementStyle()
        Public ReadOnly Property TitleStyle As New ElementStyle()
        Public ReadOnly Property TitleStyleMouseOver As New ElementStyle()
        Public Property TitleVisible As Boolean = True

        ''' <summary>Space between the items, in pixels.</summary>
        Public Property ItemSpacing As Integer
            Get
                Return Padding.Top
            End Get
            Set(ByVal value As Integer)
                Padding = New Padding(value, value, value, value + _titleHeight)
            End Set
        End Property

        ''' <summary>The height of the title's strip under the items: in a ribbon (a ribbon panel) a bar with TitleVisible shows its Text
        ''' there, as a ribbon group does; elsewhere (a dialog's bar) none.</summary>
        Private _titleHeight As Integer

        Private Sub LayTitle()
            Dim shown As Boolean = TitleVisible AndAlso Text <> "" AndAlso TypeOf Parent Is RibbonPanel
            Dim h As Integer = If(shown, Font.Height + 4, 0)
            MinimumSize = If(shown, New System.Drawing.Size(TextRenderer.MeasureText(Text, Font).Width + 8, 0), System.Drawing.Size.Empty)
            If h = _titleHeight Then Return
            Padding = New Padding(Padding.Left, Padding.Top, Padding.Right, Padding.Bottom - _titleHeight + h)
            _titleHeight = h
            Invalidate()
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            LayTitle()
            MyBase.OnParentChanged(e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            LayTitle()
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _titleHeight > 0 Then TextRenderer.DrawText(e.Graphics, Text, Font, New System.Drawing.Rectangle(0, Height - _titleHeight, Width, _titleHeight), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
        End Sub

        Public Property LayoutOrientation As eOrientation
            Get
                Return If(FlowDirection = FlowDirection.TopDown, eOrientation.Vertical, eOrientation.Horizontal)
            End Get
            Set(ByVal value As eOrientation)
                FlowDirection = If(value = eOrientation.Vertical, FlowDirection.TopDown, FlowDirection.LeftToRight)
            End Set
        End Property

        Public Overridable Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Overridable Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property CanCustomize As Boolean = True
        Public Property DragDropSupport As Boolean
        Public Property ResizeOrderIndex As Integer

        ''' <summary>Lays the items out again.</summary>
        Public Sub RecalcLayout()
            PerformLayout()
        End Sub
        Public Property ThemeAware As Boolean
        Public Property BackgroundHoverEnabled As Boolean = True
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment
        Public Property ResizeItemsToFit As Boolean = True
        Public Property AntiAlias As Boolean = True
        Public Property FadeEffect As Boolean
        Public Property OverflowButtonText As String = ""
    End Class
End Namespace
