' Stand-in for DevComponents.Editors.ComboItem: an entry of a combo box with a tag.
Namespace DevComponents.Editors
    Public Class ComboItem
        Public Property Text As String = ""
        Public Property Tag As Object
        Public ReadOnly Property SubItems As New System.Collections.ArrayList()

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class
End Namespace
