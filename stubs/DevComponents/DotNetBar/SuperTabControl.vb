' Stand-in for DevComponents.DotNetBar.SuperTabControl: a tab control; its tabs are buttons of a strip, the selected
' tab's page fills the rest. SelectedTabChanging can cancel a change.
Imports System.Linq
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class SuperTabControl
        Inherits Panel
        Implements System.ComponentModel.ISupportInitialize

        Public Event SelectedTabChanging(ByVal sender As Object, ByVal e As SuperTabStripSelectedTabChangingEventArgs)
        Public Event SelectedTabChanged(ByVal sender As Object, ByVal e As SuperTabStripSelectedTabChangedEventArgs)

        Private ReadOnly _strip As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        Private _selected As SuperTabItem
        Private _pending As Integer = -1
        Private _alignment As eTabStripAlignment

        Public Sub New()
            Tabs = New SubItemsCollection(_strip)
            AddHandler Tabs.Changed, Sub(s, e) OnTabsChanged()
            Controls.Add(_strip)
            TabAlignment = eTabStripAlignment.Top
        End Sub

        Public ReadOnly Property Tabs As SubItemsCollection
        Public ReadOnly Property ControlBox As New SuperTabControlBox()
        ''' <summary>
        ''' Only stored in this stub: tabs here can't be dragged to a new place, as DotNetBar's
        ''' control lets them when this is True.
        ''' </summary>
        Public Property ReorderTabsEnabled As Boolean

        Public Property TabAlignment As eTabStripAlignment
            Get
                Return _alignment
            End Get
            Set(ByVal value As eTabStripAlignment)
                _alignment = value
                Dim vertical As Boolean = value = eTabStripAlignment.Left OrElse value = eTabStripAlignment.Right
                _strip.FlowDirection = If(vertical, FlowDirection.TopDown, FlowDirection.LeftToRight)
                _strip.Dock = If(vertical, If(value = eTabStripAlignment.Left, DockStyle.Left, DockStyle.Right), If(value = eTabStripAlignment.Top, DockStyle.Top, DockStyle.Bottom))
            End Set
        End Property

        Public Property SelectedTabIndex As Integer
            Get
                Return If(_selected Is Nothing, _pending, Tabs.IndexOf(_selected))
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < Tabs.Count Then
                    SelectedTab = CType(Tabs(value), SuperTabItem)
                Else
                    _pending = value
                End If
            End Set
        End Property

        ''' <summary>Selects a tab: SelectedTabChanging first (a handler may cancel), then its page shows and SelectedTabChanged follows.</summary>
        Public Property SelectedTab As SuperTabItem
            Get
                Return _selected
            End Get
            Set(ByVal value As SuperTabItem)
                If value Is _selected Then Return
                Dim e As New SuperTabStripSelectedTabChangingEventArgs(_selected, value)
                RaiseEvent SelectedTabChanging(Me, e)
                If e.Cancel Then Return
                Dim old As SuperTabItem = _selected
                _selected = value
                ShowSelectedPage()
                RaiseEvent SelectedTabChanged(Me, New SuperTabStripSelectedTabChangedEventArgs(old, value))
            End Set
        End Property

        Private Sub OnTabsChanged()
            If _selected Is Nothing AndAlso _pending >= 0 AndAlso _pending < Tabs.Count Then
                _selected = CType(Tabs(_pending), SuperTabItem)
                _pending = -1
            End If
            ShowSelectedPage()
        End Sub

        Private Sub ShowSelectedPage()
            For Each t As SuperTabItem In Tabs.OfType(Of SuperTabItem)()
                If t.AttachedControl IsNot Nothing Then
                    t.AttachedControl.Dock = DockStyle.Fill
                    t.AttachedControl.Visible = t Is _selected
                    If t Is _selected Then t.AttachedControl.BringToFront()
                End If
                CType(t.ItemControl, Button).FlatAppearance.BorderSize = If(t Is _selected, 2, 1)
            Next
        End Sub

        ''' <summary>Pages attached to their tabs after the tabs were added show (only the selected one) once the control is made.</summary>
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            ShowSelectedPage()
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ShowSelectedPage()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
