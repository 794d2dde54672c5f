' Stand-in for DevComponents.DotNetBar.TabStrip: a strip of tabs.
Namespace DevComponents.DotNetBar
    Public Class TabStrip
        Inherits System.Windows.Forms.Control

        Public ReadOnly Property Tabs As New List(Of TabItem)
    End Class
End Namespace
