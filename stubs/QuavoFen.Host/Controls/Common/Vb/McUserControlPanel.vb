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

        Public Overridable Sub LoadSettings(ByVal mcApplication As Interop.McApplication)
        End Sub

        Public Overridable Sub SaveSettings(ByVal mcApplication As Interop.McApplication)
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
        Public Property LoadSaveSettings As Boolean
        Public Property UseActiveDocument As Boolean
    End Class
End Namespace
