' Stand-in for DevComponents.DotNetBar.Controls.TextBoxX: a text box.
Namespace DevComponents.DotNetBar.Controls
    Public Class TextBoxX
        Inherits System.Windows.Forms.TextBox
        Public ReadOnly Property Border As New ElementStyle()
    End Class
End Namespace
