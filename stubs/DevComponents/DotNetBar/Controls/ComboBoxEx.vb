' Stand-in for DevComponents.DotNetBar.Controls.ComboBoxEx: a combo box that draws each entry's image and text.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar.Controls
    Public Class ComboBoxEx
        Inherits ComboBox

        Public Property Style As eDotNetBarStyle

        ''' <summary>Fills the list with the installed font families (an entry per family, its name the text).</summary>
        Public Sub LoadFonts()
            Items.Clear()
            For Each f As FontFamily In FontFamily.Families
                Items.Add(New DevComponents.Editors.ComboItem With {.Text = f.Name})
            Next
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Items.Count Then
                Dim item As Object = Items(e.Index)
                Dim x As Integer = e.Bounds.X
                Dim img As Image = TryCast(CallByNameOrNothing(item, "Image"), Image)
                Dim idx As Object = CallByNameOrNothing(item, "ImageIndex")
                If img Is Nothing AndAlso _images IsNot Nothing AndAlso idx IsNot Nothing AndAlso CInt(idx) >= 0 AndAlso CInt(idx) < _images.Images.Count Then img = _images.Images(CInt(idx))
                If img IsNot Nothing Then
                    e.Graphics.DrawImage(img, x, e.Bounds.Y, e.Bounds.Height, e.Bounds.Height)
                    x += e.Bounds.Height + 2
                End If
                TextRenderer.DrawText(e.Graphics, GetItemText(item), e.Font, New Point(x, e.Bounds.Y), e.ForeColor)
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub

        Private Shared Function CallByNameOrNothing(ByVal item As Object, ByVal name As String) As Object
            Dim p As Reflection.PropertyInfo = item.GetType().GetProperty(name)
            Return If(p Is Nothing, Nothing, p.GetValue(item, Nothing))
        End Function

        Private _images As ImageList
        ''' <summary>The images of the entries: an entry with an ImageIndex shows that image.</summary>
        Public Property Images As ImageList
            Get
                Return _images
            End Get
            Set(ByVal value As ImageList)
                _images = value
                If value IsNot Nothing Then DrawMode = DrawMode.OwnerDrawFixed
            End Set
        End Property
        Public Property IsStandalone As Boolean = True

        ''' <summary>
        ''' Removing an item raises no SelectedIndexChanged, as with the real control (Mono's item list
        ''' sets SelectedIndex before it removes the item, which would raise it).
        ''' </summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            If New Diagnostics.StackTrace().GetFrames().Any(Function(f) f.GetMethod().Name = "RemoveAt" AndAlso f.GetMethod().DeclaringType Is GetType(ObjectCollection)) Then Return
            MyBase.OnSelectedIndexChanged(e)
        End Sub
    End Class
End Namespace
