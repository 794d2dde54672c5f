' Stand-in for DevComponents.DotNetBar.SuperTabItem: a tab, shown as a button of its control's strip; a click selects it.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class SuperTabItem
        Inherits BaseItem

        Public Property AttachedControl As Control

        Protected Overrides Function CreateItemControl() As Control
            Return New Button With {.AutoSize = True, .FlatStyle = FlatStyle.Flat}
        End Function

        Protected Overrides Sub OnClick()
            MyBase.OnClick()
            Dim owner As SuperTabControl = TryCast(If(AttachedControl Is Nothing, Nothing, AttachedControl.Parent), SuperTabControl)
            If owner IsNot Nothing AndAlso Enabled Then owner.SelectedTab = Me
        End Sub

        Public Property AccessibleDescription As String
    End Class
End Namespace
