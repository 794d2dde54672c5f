' Stand-in for DevComponents.DotNetBar.Controls.GroupPanel: a panel with a caption around its controls.
Namespace DevComponents.DotNetBar.Controls
    Public Class GroupPanel
        Inherits System.Windows.Forms.GroupBox
    End Class
End Namespace
