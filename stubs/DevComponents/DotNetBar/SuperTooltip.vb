' Stand-in for DevComponents.DotNetBar.SuperTooltip: tooltips (title and body) for controls.
Namespace DevComponents.DotNetBar
    Public Class SuperTooltip
        Inherits System.ComponentModel.Component

        Private ReadOnly _tips As New Dictionary(Of Object, SuperTooltipInfo)
        Public Property LicenseKey As String

        Public Sub SetSuperTooltip(ByVal control As Object, ByVal info As SuperTooltipInfo)
            _tips(control) = info
        End Sub

        Public Property Shown As Boolean

        Public Sub HideTooltip()
            Shown = False
        End Sub

        Public Function GetSuperTooltip(ByVal control As Object) As SuperTooltipInfo
            Dim info As SuperTooltipInfo = Nothing
            _tips.TryGetValue(control, info)
            Return info
        End Function
    End Class
End Namespace
