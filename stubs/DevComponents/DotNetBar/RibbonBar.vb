' Stand-in for DevComponents.DotNetBar.RibbonBar: a titled bar of items (a panel; styles kept, not drawn).
Namespace DevComponents.DotNetBar
    Public Class RibbonBar
        Inherits Bar

        Public Property AutoOverflowEnabled As Boolean
        Public ReadOnly Property BackgroundMouseOverStyle As New ElementStyle()
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public ReadOnly Property TitleStyle As New ElementStyle()
        Public ReadOnly Property TitleStyleMouseOver As New ElementStyle()
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property LicenseKey As String
        Public Property Style As eDotNetBarStyle
        Public Property TitleVisible As Boolean = True
    End Class
End Namespace
