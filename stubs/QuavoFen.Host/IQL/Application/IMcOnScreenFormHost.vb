' Stand-in for the host's interface of a view that hosts a floating on-screen toolbar form: the
' toolbars read its view control and switch its toolbar type.
Namespace QuavoFen.IQL.Application
    Public Interface IMcOnScreenFormHost
        ReadOnly Property Control As System.Windows.Forms.Control
        ReadOnly Property OnScreenToolbar As System.Windows.Forms.Form
        Sub RemoveOnScreenToolbar()
        ReadOnly Property ViewControl As QuavoFen.IQL.Display.Viewer.McView
        Property ToolbarType As mcseqToolbarType
    End Interface
End Namespace
