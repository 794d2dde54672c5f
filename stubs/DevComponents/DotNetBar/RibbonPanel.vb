' Stand-in for DevComponents.DotNetBar.RibbonPanel: the panel of a ribbon tab that lays out its ribbon bars.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class RibbonPanel
        Inherits FlowLayoutPanel

        Public Sub New()
            Dock = DockStyle.Fill
            WrapContents = False
        End Sub

        Public Sub LayoutRibbons()
            PerformLayout()
        End Sub
    End Class
End Namespace
