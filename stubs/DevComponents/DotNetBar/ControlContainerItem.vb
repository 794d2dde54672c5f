' Stand-in for DevComponents.DotNetBar.ControlContainerItem: an item that holds a control.
Namespace DevComponents.DotNetBar
    Public Class ControlContainerItem
        Inherits BaseItem

        Private _hosted As System.Windows.Forms.Control
        ''' <summary>The control the item shows (it is placed in the item's own control).</summary>
        Public Property Control As System.Windows.Forms.Control
            Get
                Return _hosted
            End Get
            Set(ByVal value As System.Windows.Forms.Control)
                _hosted = value
                If value IsNot Nothing Then ItemControl.Controls.Add(value)
            End Set
        End Property
        Public Property AllowItemResize As Boolean
        Public Property MenuVisibility As eMenuVisibility
        Public Property GlobalItem As Boolean
    End Class
End Namespace
