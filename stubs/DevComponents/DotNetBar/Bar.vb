' Stand-in for DevComponents.DotNetBar.Bar: a bar (here a dock bar) holding items and its tab strip.
Namespace DevComponents.DotNetBar
    Public Class Bar
        Inherits System.Windows.Forms.Control

        Public ReadOnly Property Items As New List(Of Object)
        Public Property DockTabControl As TabStrip
    End Class
End Namespace
