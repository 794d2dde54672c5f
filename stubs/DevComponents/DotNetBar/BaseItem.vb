' Stand-in for DevComponents.DotNetBar.BaseItem: an item of a bar (text, image, sub-items, click).
Namespace DevComponents.DotNetBar
    Public Class BaseItem
        Inherits System.ComponentModel.Component

        Public Event Click As System.EventHandler
        Public Event TextChanged As System.EventHandler
        Public Event EnabledChanged As System.EventHandler
        Public Event PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs)

        Private _text As String = ""
        Private _enabled As Boolean = True

        Public Sub New()
            SubItems = New SubItemsCollection(Me)
        End Sub

        Public Property Name As String = ""
        Public Property Tooltip As String = ""
        Public Property Tag As Object
        Public Property Visible As Boolean = True
        Public ReadOnly Property SubItems As SubItemsCollection
        Public Property Parent As BaseItem
        Public Property MinimumSize As System.Drawing.Size
        Public Property Size As System.Drawing.Size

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
                If _enabled = value Then Return
                _enabled = value
                RaiseEvent EnabledChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        Public Sub RecalcSize()
        End Sub

        Public Sub RaiseClick()
            OnClick()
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
    End Class
End Namespace
