' Stand-in for DevComponents.DotNetBar.RibbonBar: a ribbon group that lays out its items (rows stacked when vertical).
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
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
                Padding = New Padding(value)
            End Set
        End Property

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
