' Stand-in for QuavoFen.Controls.Common.Vb.McUserControlPanel: a control shown in the host's panels.
' McPanels.Add attaches it (ApplicationWillChange, ApplicationChanged, LoadSettings); activating it
' raises PanelActivated; tooltips set through it show as plain tooltips.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Controls.Common.Vb
    Public Class McUserControlPanel
        Inherits UserControl
        Implements IMcPanelControl

        Public Event ApplicationWillChange(ByVal mcApplication As Interop.McApplication, ByVal mcNewApplication As Interop.McApplication)
        Public Event ApplicationChanged(ByVal mcApplication As Interop.McApplication)
        Public Event PanelActivated()

        Protected m_mcApplication As Interop.McApplication
        Private ReadOnly _tips As New ToolTip()

        Public Property ControlKey As String Implements IMcPanelControl.ControlKey
        Public Property UserParams As Object

        Public Sub Attach(ByVal app As Interop.McApplication, ByVal key As String, ByVal params As Object)
            ControlKey = key
            UserParams = params
            RaiseEvent ApplicationWillChange(m_mcApplication, app)
            m_mcApplication = app
            RaiseEvent ApplicationChanged(app)
            If app IsNot Nothing Then LoadSettings(app)
        End Sub

        Public Sub Activate()
            RaiseEvent PanelActivated()
        End Sub

        Public Overridable Sub LoadSettings(ByVal mcApplication As Interop.McApplication)
        End Sub

        Public Overridable Sub SaveSettings(ByVal mcApplication As Interop.McApplication)
        End Sub

        Public Sub SetSuperToolTip(ByVal control As Object, Optional ByVal title As String = "DefName", Optional ByVal image As System.Drawing.Image = Nothing, Optional ByVal body As Object = "DefTooltip", Optional ByVal [module] As String = Nothing)
            Dim c As Control = TryCast(control, Control)
            If c IsNot Nothing Then _tips.SetToolTip(c, If(title = "DefName", "", title & vbCrLf) & If(TypeOf body Is String(), String.Join(vbCrLf, CType(body, String())), CStr(body)))
        End Sub
    End Class
End Namespace
