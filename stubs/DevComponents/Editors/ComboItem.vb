' Stand-in for DevComponents.Editors.ComboItem: an entry of a combo box, with text, image and tag.
Namespace DevComponents.Editors
    Public Class ComboItem
        Inherits System.ComponentModel.Component

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public Property Text As String = ""
        Public Property Image As System.Drawing.Image
        Public Property ImageIndex As Integer = -1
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
