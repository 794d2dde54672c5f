' Stand-in for DevComponents.DotNetBar.CheckBoxItem: a check box (or option button) item.
Namespace DevComponents.DotNetBar
    Public Class CheckBoxItem
        Inherits BaseItem

        Public Event CheckedChanged As System.EventHandler

        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                RaiseEvent CheckedChanged(Me, System.EventArgs.Empty)
            End Set
        End Property
        Public Property CheckBoxStyle As eCheckBoxStyle
        Public Property Command As Command
        Public Property GlobalItem As Boolean
    End Class
End Namespace
