' Stand-in for DevComponents.DotNetBar.SuperTooltipEventArgs: the item a tooltip is about to show for, and its texts.
Namespace DevComponents.DotNetBar
    Public Class SuperTooltipEventArgs
        Inherits System.EventArgs

        Public Sub New(ByVal source As Object, ByVal info As SuperTooltipInfo)
            Me.Source = source
            TooltipInfo = info
        End Sub

        Public ReadOnly Property Source As Object
        Public ReadOnly Property TooltipInfo As SuperTooltipInfo
        Public Property Cancel As Boolean
    End Class
End Namespace
