' Stand-in for DevComponents.DotNetBar.SuperTooltip: rich tooltips for controls and items, shown as plain tooltips.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class SuperTooltip
        Inherits System.ComponentModel.Component

        Public Event BeforeTooltipDisplay As EventHandler(Of SuperTooltipEventArgs)

        Public Property MaximumWidth As Integer
        Public Property LicenseKey As String
        ' Shown whether or not the form is active: Mono knows the active form only from a window manager.
        Private WithEvents _tip As New ToolTip() With {.ShowAlways = True}
        Private ReadOnly _infos As New Dictionary(Of Object, SuperTooltipInfo)

        Public Function GetSuperTooltip(ByVal item As Object) As SuperTooltipInfo
            Dim info As SuperTooltipInfo = Nothing
            _infos.TryGetValue(item, info)
            Return info
        End Function

        ''' <summary>Sets the tooltip of a control or item; the handlers of BeforeTooltipDisplay may change it as it shows.</summary>
        Public Sub SetSuperTooltip(ByVal item As Object, ByVal info As SuperTooltipInfo)
            Dim known As Boolean = _infos.ContainsKey(item)
            _infos(item) = info
            If known Then Return
            Dim ctl As Control = If(TryCast(item, Control), TryCast(item, BaseItem)?.ItemControl)
            If ctl IsNot Nothing Then AddHandler ctl.MouseEnter, Sub() ShowFor(item, ctl)
        End Sub

        Private Sub ShowFor(ByVal item As Object, ByVal ctl As Control)
            Dim info As SuperTooltipInfo = GetSuperTooltip(item)
            If info Is Nothing Then Return
            Dim ea As New SuperTooltipEventArgs(item, info)
            RaiseEvent BeforeTooltipDisplay(Me, ea)
            If ea.Cancel Then Return
            Dim body As String = Regex.Replace(info.BodyText.Replace("<br/>", vbLf), "<[^>]+>", "").Replace("&lt;", "<").Replace("&gt;", ">")
            ' A tooltip of a header only shows the header as its text.
            _tip.ToolTipTitle = If(body = "", "", info.HeaderText)
            _tip.SetToolTip(ctl, If(body = "", info.HeaderText, body))
        End Sub

        Public Property IgnoreFormActiveState As Boolean
        Public Property MinimumTooltipSize As System.Drawing.Size

        ''' <summary>Raised when a tooltip shown has closed.</summary>
        Public Event TooltipClosed As EventHandler

        Public Sub HideTooltip()
            _tip.Hide(New Control())
            _visible = False
            RaiseEvent TooltipClosed(Me, EventArgs.Empty)
        End Sub

        Private _visible As Boolean

        ''' <summary>The tooltip is visible once it has popped up (after the hover delay).</summary>
        Private Sub TipShown(ByVal sender As Object, ByVal e As PopupEventArgs) Handles _tip.Popup
            _visible = True
        End Sub

        Public Property CheckTooltipPosition As Boolean = True
        Public Property PositionBelowControl As Boolean = True

        Public ReadOnly Property IsTooltipVisible As Boolean
            Get
                Return _visible
            End Get
        End Property

        ''' <summary>Shows the tooltip of a control or item now.</summary>
        Public Sub ShowTooltip(ByVal item As Object)
            Dim ctl As Control = If(TryCast(item, Control), TryCast(item, BaseItem)?.ItemControl)
            If ctl IsNot Nothing Then ShowFor(item, ctl)
        End Sub

        ''' <summary>The tooltips of the items (by item).</summary>
        Public ReadOnly Property SuperTooltipInfoTable As Dictionary(Of Object, SuperTooltipInfo)
            Get
                Return _infos
            End Get
        End Property
        ''' <summary>Whether a tooltip is kept on the screen.</summary>
        Public Property CheckOnScreenPosition As Boolean = True
        ''' <summary>The hover delay factor before a tooltip shows on its own.</summary>
        Public Property HoverDelayMultiplier As Integer = 1
    End Class
End Namespace
