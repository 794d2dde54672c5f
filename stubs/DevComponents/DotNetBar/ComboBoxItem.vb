' Stand-in for DevComponents.DotNetBar.ComboBoxItem: a combo box item of a bar (items, selected index).
Namespace DevComponents.DotNetBar
    Public Class ComboBoxItem
        Inherits BaseItem

        Public Event SelectedIndexChanged As System.EventHandler
        Public ReadOnly Property Items As New System.Collections.ArrayList

        Private _index As Integer = -1
        Public Property SelectedIndex As Integer
            Get
                Return _index
            End Get
            Set(ByVal value As Integer)
                If _index = value Then Return
                _index = value
                RaiseEvent SelectedIndexChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property SelectedItem As Object
            Get
                Return If(_index >= 0 AndAlso _index < Items.Count, Items(_index), Nothing)
            End Get
        End Property
        Public Property CanCustomize As Boolean = True
        Public Property ComboWidth As Integer
        Public Property DropDownHeight As Integer
        Public Property DropDownWidth As Integer
        Public Property ItemHeight As Integer
        Public Property KeyTips As String = ""
        Public Property Stretch As Boolean
    End Class
End Namespace
