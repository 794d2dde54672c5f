' Stand-in for the host's mouse wheel redirector: a control attached gets the wheel when the mouse
' is over it (it takes the focus as the mouse enters).
Imports System.Windows.Forms

Namespace QuavoFen.Controls.Common.Vb
    Public NotInheritable Class MouseWheelRedirector
        Private Shared ReadOnly _attached As New HashSet(Of Control)

        Public Shared Sub Attach(ByVal control As Control)
            If control Is Nothing OrElse Not _attached.Add(control) Then Return
            AddHandler control.MouseEnter, AddressOf Enter
        End Sub

        Public Shared Sub Detach(ByVal control As Control)
            If control Is Nothing OrElse Not _attached.Remove(control) Then Return
            RemoveHandler control.MouseEnter, AddressOf Enter
        End Sub

        Private Shared Sub Enter(ByVal sender As Object, ByVal e As EventArgs)
            Dim c As Control = CType(sender, Control)
            If c.CanFocus AndAlso Form.ActiveForm Is c.FindForm() Then c.Focus()
        End Sub
    End Class
End Namespace
