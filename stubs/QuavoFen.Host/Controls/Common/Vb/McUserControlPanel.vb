' Stand-in for the host's McUserControlPanel: a panel (gadget) control; the host attaches it to the application
' under a key, then it is initialized; activating it raises PanelActivated.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Controls.Common.Vb
    Public Class McUserControlPanel
        Inherits McUserControl
        Implements IMcPanelControl
        Implements System.ComponentModel.ISupportInitialize

        Public Event ApplicationWillChange(ByVal mcApplication As Interop.McApplication, ByVal mcNewApplication As Interop.McApplication)
        Public Event PanelInitialized(ByVal mcApp As Interop.McApplication)
        Public Event PanelActivated()

        Public Property ControlKey As String Implements IMcPanelControl.ControlKey
        Public Property UserParams As Object

        Public Sub Attach(ByVal app As Interop.McApplication, ByVal key As String, ByVal params As Object)
            ControlKey = key
            UserParams = params
            RaiseEvent ApplicationWillChange(m_mcApplication, app)
            Application = TryCast(app, McApplication)
            If app IsNot Nothing Then LoadSettings(app)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub Activate()
            RaiseEvent PanelActivated()
        End Sub

        Protected Overrides Sub OnApplicationChanged(ByVal app As McApplication)
            MyBase.OnApplicationChanged(app)
            If app IsNot Nothing Then RaiseEvent PanelInitialized(app)
        End Sub

        Public Overridable Overloads Sub LoadSettings(ByVal mcApplication As Interop.McApplication)
        End Sub

        Public Overridable Overloads Sub SaveSettings(ByVal mcApplication As Interop.McApplication)
        End Sub

        ''' <summary>Raised when the host closes the panel for good (PanelTerminated) and when it is expanded.</summary>
        Public Event PanelTerminated(ByVal mcApplication As McApplication)
        Public Event PanelExpanded()

        Public Sub Terminate()
            RaiseEvent PanelTerminated(TryCast(m_mcApplication, McApplication))
        End Sub

        Public Sub Expand()
            RaiseEvent PanelExpanded()
        End Sub
        ''' <summary>Panel options the host keeps for the panel (set by the forms that hold one).</summary>
        Public Property ActivePanelControl As Boolean
        Public Property Expanded As Boolean

        ''' <summary>The panel's settings under the application (panels that name the application class).</summary>
        Public Overridable Overloads Sub LoadSettings(ByVal mcApplication As McApplication)
        End Sub

        Public Overridable Overloads Sub SaveSettings(ByVal mcApplication As McApplication)
        End Sub
        ''' <summary>Set while the panel sets its controls itself (their events then change nothing).</summary>
        Protected m_bInit As Boolean
        Private ReadOnly _panelTooltips As New SuperTooltipContainer()

        ''' <summary>Gives the items of a bar (and their sub-items) tooltips from their texts.</summary>
        Public Sub SetSuperToolTipToTree(ByVal root As Object, ByVal moduleName As String)
            _panelTooltips.AddSuperTooltipToTree(root, True, moduleName)
        End Sub

        Public Sub RemoveSuperToolTip(ByVal item As Object)
            _panelTooltips.RemoveSuperTooltip(item)
        End Sub
    End Class
End Namespace
