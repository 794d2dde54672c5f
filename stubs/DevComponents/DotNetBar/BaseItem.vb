' Stand-in for DevComponents.DotNetBar.BaseItem: an item of a bar (text, image, sub-items, click), shown by a
' Windows Forms control of its own; a click runs the item's command.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class BaseItem
        Inherits System.ComponentModel.Component
        Implements ICommandSource

        Public Event Click As EventHandler
        Public Event TextChanged As EventHandler
        Public Event EnabledChanged As EventHandler
        Public Event PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs)

        Private _control As Control
        Private _text As String = ""
        Private _enabled As Boolean = True
        Private _command As Command
        Private _image As Image

        Public Sub New()
            SubItems = New SubItemsCollection(Me)
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Tooltip As String = ""
        Public Property CanCustomize As Boolean = True
        Public Property GlobalItem As Boolean = True
        Public Property KeyTips As String = ""
        Public Property BeginGroup As Boolean
        Public Property AutoCollapseOnClick As Boolean = True
        Public Property AutoExpandOnClick As Boolean
        Public Property CommandParameter As Object Implements ICommandSource.CommandParameter
        Public ReadOnly Property SubItems As SubItemsCollection
        Public Property Parent As BaseItem
        Public Property MinimumSize As Size
        Public Property Size As Size

        ''' <summary>The control that shows the item, made on first use.</summary>
        Public ReadOnly Property ItemControl As Control
            Get
                If _control Is Nothing Then
                    _control = CreateItemControl()
                    _control.Margin = New Padding(1)
                    _control.Text = _text
                    _control.Enabled = _enabled
                    AddHandler _control.Click, Sub(s, e) OnClick()
                    AddHandler _control.LostFocus, Sub(s, e) RaiseEvent LostFocus(Me, e)
                    AddHandler _control.MouseEnter, Sub(s, e) OnMouseEnter(e)
                    AddHandler _control.MouseLeave, Sub(s, e) OnMouseLeave(e)
                End If
                Return _control
            End Get
        End Property

        Protected Overridable Function CreateItemControl() As Control
            Return New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .Margin = New Padding(0)}
        End Function

        Public Overridable Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                If _text = value Then Return
                _text = value
                If _control IsNot Nothing Then _control.Text = value
                RaiseEvent TextChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                ' Reading this gives WinForms' answer for the item's control, which is false while
                ' that control or any parent is not shown, so an item set visible still reads
                ' false before its bar is on screen, unlike DotNetBar, where it gives the value
                ' last set.
                Return ItemControl.Visible
            End Get
            Set(ByVal value As Boolean)
                ItemControl.Visible = value
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                If _enabled = value Then Return
                _enabled = value
                If _control IsNot Nothing Then _control.Enabled = value
                RaiseEvent EnabledChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Overridable Property Width As Integer
            Get
                Return ItemControl.Width
            End Get
            Set(ByVal value As Integer)
                ItemControl.Width = value
            End Set
        End Property

        Public Property Font As Font
            Get
                Return ItemControl.Font
            End Get
            Set(ByVal value As Font)
                ItemControl.Font = value
            End Set
        End Property

        Public Overridable Property Image As Image
            Get
                Return _image
            End Get
            Set(ByVal value As Image)
                _image = value
            End Set
        End Property

        ''' <summary>The command that a click runs; the item is enabled while the command is, and follows its text.</summary>
        Public Property Command As Command Implements ICommandSource.Command
            Get
                Return _command
            End Get
            Set(ByVal value As Command)
                If _command IsNot Nothing Then
                    RemoveHandler _command.EnabledChanged, AddressOf CommandEnabledChanged
                    RemoveHandler _command.Changed, AddressOf CommandChanged
                End If
                _command = value
                If _command IsNot Nothing Then
                    AddHandler _command.EnabledChanged, AddressOf CommandEnabledChanged
                    AddHandler _command.Changed, AddressOf CommandChanged
                    Enabled = _command.Enabled
                    OnCommandChanged()
                End If
            End Set
        End Property

        Private Sub CommandEnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
            Enabled = _command.Enabled
        End Sub

        Private Sub CommandChanged(ByVal sender As Object, ByVal e As EventArgs)
            OnCommandChanged()
        End Sub

        ''' <summary>The item takes its command's text, when the command has one (a button also takes its Checked).</summary>
        Protected Overridable Sub OnCommandChanged()
            If _command.Text <> "" Then Text = _command.Text
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, unlike DotNetBar, where it recalculates the item's size; here
        ''' the item's control sizes itself.
        ''' </summary>
        Public Sub RecalcSize()
        End Sub

        Public Sub Refresh()
            If _control IsNot Nothing Then _control.Refresh()
        End Sub

        Public Sub RaiseClick()
            OnClick()
        End Sub

        ''' <summary>Opens the item's drop-down (raises PopupOpen first).</summary>
        Public Sub RaisePopupOpen()
            RaiseEvent PopupOpen(Me, New PopupOpenEventArgs())
        End Sub

        Protected Overridable Sub OnClick()
            RaiseEvent Click(Me, EventArgs.Empty)
            If _command IsNot Nothing AndAlso _command.Enabled Then _command.Execute(Me)
        End Sub

        ''' <summary>Clicks the item as the user does (nothing when disabled).</summary>
        Public Sub PerformClick()
            If Enabled Then OnClick()
        End Sub
        Public Property ThemeAware As Boolean
        ''' <summary>Whether the user changed the item (its visibility) in the customize dialog.</summary>
        Public Property UserCustomized As Boolean

        Public Event LostFocus As EventHandler
        Public Event ExpandChange As EventHandler
        Private _expanded As Boolean

        ''' <summary>True while the item's popup or list is open; a change raises ExpandChange.</summary>
        Public Overridable Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(ByVal value As Boolean)
                If _expanded = value Then Return
                _expanded = value
                RaiseEvent ExpandChange(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Closes the item's open popup and those of its sub-items.</summary>
        Public Shared Sub CollapseAll(ByVal item As BaseItem)
            If item Is Nothing Then Return
            For Each i As BaseItem In item.SubItems
                CollapseAll(i)
            Next
            item.Expanded = False
        End Sub

        Public Event MouseEnter As EventHandler
        Public Event MouseLeave As EventHandler

        Protected Sub OnMouseEnter(ByVal e As EventArgs)
            RaiseEvent MouseEnter(Me, e)
        End Sub

        Protected Sub OnMouseLeave(ByVal e As EventArgs)
            RaiseEvent MouseLeave(Me, e)
        End Sub
    End Class
End Namespace
