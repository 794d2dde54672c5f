' Stand-in for DevComponents.DotNetBar.Bar: a tool bar holding items.
Namespace DevComponents.DotNetBar
    Public Class Bar
        Inherits System.Windows.Forms.Panel

        Public ReadOnly Property Items As New SubItemsCollection(Nothing)
    End Class
End Namespace
