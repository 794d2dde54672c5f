' Stand-in for DevComponents.DotNetBar.RibbonBar: a titled panel that shows its items as controls.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class RibbonBar
        Inherits UserControl

        Private ReadOnly _flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoSize = True, .WrapContents = False}

        Public Sub New()
            AutoSize = True
            Controls.Add(_flow)
            Items = New SubItemsCollection(New ItemContainer())
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
        Public Property AutoOverflowEnabled As Boolean
        Public Property CanCustomize As Boolean
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property DragDropSupport As Boolean
        Public Property LayoutOrientation As eOrientation
        Public Property LicenseKey As String
        Public Property OverflowButtonImage As Image
        Public Property ResizeOrderIndex As Integer
        Public Property Style As eDotNetBarStyle
        Public Property BackgroundStyle As New ElementStyle()
        Public Property BackgroundMouseOverStyle As New ElementStyle()
        Public Property TitleStyle As New ElementStyle()
        Public Property TitleStyleMouseOver As New ElementStyle()

        ''' <summary>Shows the items: a control for each.</summary>
        Public Sub RecalcLayout()
            _flow.Controls.Clear()
            For Each i As BaseItem In Items
                _flow.Controls.Add(i.GetControl())
            Next
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If _flow.Controls.Count = 0 Then RecalcLayout()
        End Sub
    End Class
End Namespace
