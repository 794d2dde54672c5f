' Stand-in for DevComponents.DotNetBar.BaseItem: a ribbon item with text, image, state, sub-items
' and a Click; it makes a Windows Forms control to show itself.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class BaseItem
        Inherits System.ComponentModel.Component

        Public Sub New()
            SubItems = New SubItemsCollection(Me)
        End Sub

        Public Property Name As String = ""
        Public Overridable Property Text As String = ""
        Public Property Tooltip As String = ""
        Public Property KeyTips As String = ""
        Public Property Tag As Object
        Public Property Image As Image
        Public Property BeginGroup As Boolean
        Public Property CanCustomize As Boolean = True
        Public Property GlobalItem As Boolean = True
        Public Property AutoCollapseOnClick As Boolean = True
        Public Property AutoExpandOnClick As Boolean
        Public Property Width As Integer
        Public Property ItemSpacing As Integer
        Public Property LayoutOrientation As eOrientation
        Public Property BackgroundStyle As New ElementStyle()
        Public Property TitleStyle As New ElementStyle()
        Public Property Parent As BaseItem
        Public ReadOnly Property SubItems As SubItemsCollection

        Private _enabled As Boolean = True
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                If _control IsNot Nothing Then _control.Enabled = value
            End Set
        End Property

        Private _visible As Boolean = True
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If _control IsNot Nothing Then _control.Visible = value
            End Set
        End Property

        Public Event Click As EventHandler

        ''' <summary>Clicks the item as the user does.</summary>
        Public Overridable Sub PerformClick()
            If Enabled Then RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Public Sub RecalcSize()
        End Sub

        Protected _control As Control

        ''' <summary>The control that shows the item (made once).</summary>
        Public Function GetControl() As Control
            If _control Is Nothing Then
                _control = CreateControl()
                _control.Enabled = Enabled
                _control.Visible = Visible
            End If
            Return _control
        End Function

        Protected Overridable Function CreateControl() As Control
            Dim p As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .FlowDirection = If(LayoutOrientation = eOrientation.Vertical, FlowDirection.TopDown, FlowDirection.LeftToRight)}
            For Each i As BaseItem In SubItems
                p.Controls.Add(i.GetControl())
            Next
            Return p
        End Function
    End Class

    Public Enum eOrientation
        Horizontal
        Vertical
    End Enum

    ''' <summary>The sub-items of an item; each knows its parent.</summary>
    Public Class SubItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseItem)

        Private ReadOnly _owner As BaseItem

        Friend Sub New(ByVal owner As BaseItem)
            _owner = owner
        End Sub

        Public Sub AddRange(ByVal items As BaseItem())
            For Each i As BaseItem In items
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BaseItem)
            item.Parent = _owner
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
        End Sub
    End Class
End Namespace
