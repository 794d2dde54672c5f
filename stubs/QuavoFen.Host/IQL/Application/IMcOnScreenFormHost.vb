' Stand-in for the host's interface of a view that hosts a floating on-screen toolbar form.
Namespace QuavoFen.IQL.Application
    Public Interface IMcOnScreenFormHost
        ReadOnly Property Control As System.Windows.Forms.Control
        ReadOnly Property OnScreenToolbar As System.Windows.Forms.Form
        Sub RemoveOnScreenToolbar()
    End Interface
End Namespace
