' Stand-in for the host's McUserControlPanel: a panel (gadget) control; once it has the application it is initialized.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Controls.Common.Vb
    Public Class McUserControlPanel
        Inherits McUserControl

        Public Event PanelInitialized(ByVal mcApp As Interop.McApplication)

        Protected Overrides Sub OnApplicationChanged(ByVal app As McApplication)
            MyBase.OnApplicationChanged(app)
            If app IsNot Nothing Then RaiseEvent PanelInitialized(app)
        End Sub
    End Class
End Namespace
