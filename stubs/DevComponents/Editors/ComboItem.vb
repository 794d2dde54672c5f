' Stand-in for DevComponents.Editors.ComboItem: an entry of a ComboBoxEx (its text shows in the list).
Namespace DevComponents.Editors
    Public Class ComboItem
        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public Property Text As String = ""
        Public Property Tag As Object
        Public Property Value As Object
        Public Property FontStyle As System.Drawing.FontStyle
        Public Property ForeColor As System.Drawing.Color
        Public ReadOnly Property SubItems As New System.Collections.ArrayList()

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class
End Namespace
