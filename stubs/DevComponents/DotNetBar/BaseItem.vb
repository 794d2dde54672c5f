' Stand-in for DevComponents.DotNetBar.BaseItem: an item of a bar (text, image, state, sub-items,
' click, drop-down); it makes a Windows Forms control to show itself.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class BaseItem
        Inherits System.ComponentModel.Component

        Public Event Click As System.EventHandler
        Public Event TextChanged As System.EventHandler
        Public Event EnabledChanged As System.EventHandler
        Public Event PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs)

        Private _text As String = ""
        Private _enabled As Boolean = True
        Private _visible As Boolean = True

        Public Sub New()
            SubItems = New SubItemsCollection(Me)
        End Sub

        Public Property Name As String = ""
        Public Property Tooltip As String = ""
        Public Property Tag As Object
        Public ReadOnly Property SubItems As SubItemsCollection
        Public Property Parent As BaseItem
        Public Property MinimumSize As System.Drawing.Size
        Public Property Size As System.Drawing.Size
        Public Property KeyTips As String = ""
        Public Property Image As Image
        Public Property BeginGroup As Boolean
        Public Property CanCustomize As Boolean = True
        Public Property GlobalItem As Boolean = True
        Public Property AutoCollapseOnClick As Boolean = True
        Public Property AutoExpandOnClick As Boolean
        Public Property Width As Integer
        Public Property ItemSpacing As Integer
        Public Property LayoutOrientation As eOrientation
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public ReadOnly Property TitleStyle As New ElementStyle()

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                If _text = value Then Return
                _text = value
                RaiseEvent TextChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                If _control IsNot Nothing Then _control.Enabled = value
                If _enabled = value Then Return
                _enabled = value
                RaiseEvent EnabledChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If _control IsNot Nothing Then _control.Visible = value
            End Set
        End Property

        Public Sub RecalcSize()
        End Sub

        Public Sub RaiseClick()
            OnClick()
        End Sub

        ''' <summary>Clicks the item as the user does (nothing when disabled).</summary>
        Public Sub PerformClick()
            If Enabled Then OnClick()
        End Sub

        ''' <summary>Opens the item's drop-down (raises PopupOpen first).</summary>
        Public Sub RaisePopupOpen()
            RaiseEvent PopupOpen(Me, New PopupOpenEventArgs())
        End Sub

        Protected Overridable Sub OnClick()
            RaiseEvent Click(Me, System.EventArgs.Empty)
        End Sub

        Public Sub Refresh()
        End Sub

        Protected _control As Control

        ''' <summary>The control that shows the item (made once).</summary>
        Public Function GetControl() As Control
            If _control Is Nothing Then
                _control = CreateControl()
                _control.Name = Name
                _control.Enabled = Enabled
                _control.Visible = Visible
            End If
            Return _control
        End Function

        Protected Overridable Function CreateControl() As Control
            If SubItems.Count = 0 AndAlso Not TypeOf Me Is ItemContainer Then
                Dim b As New Button With {.Text = Text, .AutoSize = True}
                AddHandler b.Click, Sub() PerformClick()
                Return b
            End If
            Dim p As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .FlowDirection = If(LayoutOrientation = eOrientation.Vertical, FlowDirection.TopDown, FlowDirection.LeftToRight)}
            For Each i As BaseItem In SubItems
                p.Controls.Add(i.GetControl())
            Next
            Return p
        End Function
    End Class
End Namespace
