' Stand-in for a host popup menu: its items; Update is raised before it shows.
Namespace QuavoFen.IQL.Application.Interop
    Public Class McCommandBarPopup
        Inherits McCommandBarControl

        Public Event Update()

        Public ReadOnly Property Controls As New McCommandBarControls()

        Public Sub OnUpdate()
            RaiseEvent Update()
        End Sub
    End Class
End Namespace
