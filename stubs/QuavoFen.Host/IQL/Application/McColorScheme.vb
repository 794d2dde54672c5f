' Stand-in for the host's colour scheme: applies the program's colours to a ribbon container.
Namespace QuavoFen.IQL.Application
    Public Class McColorScheme
        Public Sub UpdateColorScheme(ByVal container As System.Windows.Forms.Control)
            container.BackColor = System.Drawing.SystemColors.Control
        End Sub
    End Class
End Namespace
