' Stand-in for Nevron's data label style.
Namespace Nevron.Chart
    Public Class NDataLabelStyle
        Public Property Visible As Boolean = True
    End Class
End Namespace
