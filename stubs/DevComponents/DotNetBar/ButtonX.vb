' Stand-in for DevComponents.DotNetBar.ButtonX: a push button with a colour table and style.
Namespace DevComponents.DotNetBar
    Public Class ButtonX
        Inherits System.Windows.Forms.Button

        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
    End Class
End Namespace
