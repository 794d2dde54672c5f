' Stand-in for a pane of the host's status bar: a label with a tooltip; a double-click on it is told.
Namespace QuavoFen.IQL.Application
    Public Class McStatusPane
        Inherits DevComponents.DotNetBar.LabelItem

        Public Event DoubleClick As EventHandler

        Public Property TooltipText As String
        Public Property Flags As Interop.mcStatusPaneFlags
        Public Property AutoSize As Boolean

        Protected Overrides Function CreateItemControl() As System.Windows.Forms.Control
            Dim c As System.Windows.Forms.Control = MyBase.CreateItemControl()
            AddHandler c.DoubleClick, Sub(s, e) RaiseEvent DoubleClick(Me, e)
            Return c
        End Function
    End Class
End Namespace
