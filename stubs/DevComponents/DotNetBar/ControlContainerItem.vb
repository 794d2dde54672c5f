' Stand-in for DevComponents.DotNetBar.ControlContainerItem: an item that holds a control.
Namespace DevComponents.DotNetBar
    Public Class ControlContainerItem
        Inherits BaseItem

        Public Property Control As System.Windows.Forms.Control
        Public Property AllowItemResize As Boolean
        Public Property MenuVisibility As eMenuVisibility
        Public Property GlobalItem As Boolean
    End Class
End Namespace
