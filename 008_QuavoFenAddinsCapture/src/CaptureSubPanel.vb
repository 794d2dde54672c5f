' A panel that keeps an optional expandable button's checked state matching its own visibility,
' and hands tooltip requests up to the nearest McUserControlPanel parent or grandparent.
Imports System.Windows.Forms
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Public Class CaptureSubPanel
    Inherits DevComponents.DotNetBar.PanelEx

    Private _expBut As QuavoFen.Controls.Common.Vb.ButtonXExpandable
    Public Property ExpandableButton() As QuavoFen.Controls.Common.Vb.ButtonXExpandable
        Get
            Return _expBut
        End Get
        Set(ByVal value As QuavoFen.Controls.Common.Vb.ButtonXExpandable)
            _expBut = value
        End Set
    End Property

    ''' <summary>
    ''' Overloads hides the base Visible by name, so the button sync only runs when the property is
    ''' set through a CaptureSubPanel reference; setting it through a base-type reference changes
    ''' visibility alone.
    ''' </summary>
    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
            ' With no button assigned, only the panel's visibility changes.
            If _expBut IsNot Nothing Then
                _expBut.Checked = Value
            End If
        End Set
    End Property

    Protected Sub SetSuperToolTip(ByVal control As Object, Optional ByVal title As String = "DefName", Optional ByVal image As System.Drawing.Image = Nothing, Optional ByVal body As String = "DefTooltip", Optional ByVal [module] As String = Nothing)
        ' The direct parent is tried first, then the grandparent; if neither is a
        ' McUserControlPanel, the request is silently dropped.
        If TypeOf Me.Parent Is Controls.Common.Vb.McUserControlPanel Then
            CType(Me.Parent, Controls.Common.Vb.McUserControlPanel).SetSuperToolTip(control, title, image, body, [module])
        ElseIf Me.Parent IsNot Nothing AndAlso TypeOf Me.Parent.Parent Is Controls.Common.Vb.McUserControlPanel Then
            CType(Me.Parent.Parent, Controls.Common.Vb.McUserControlPanel).SetSuperToolTip(control, title, image, body, [module])
        End If
    End Sub

End Class
