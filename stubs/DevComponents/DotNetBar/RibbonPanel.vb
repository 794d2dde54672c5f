' Stand-in for DevComponents.DotNetBar.RibbonPanel: the panel of a ribbon tab that lays out its ribbon bars.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class RibbonPanel
        Inherits FlowLayoutPanel

        Public Sub New()
            Dock = DockStyle.Fill
            WrapContents = False
            ' Bars past the ribbon's right edge are reached by scrolling.
            AutoScroll = True
        End Sub

        Public Sub LayoutRibbons()
            PerformLayout()
        End Sub
    End Class
End Namespace
