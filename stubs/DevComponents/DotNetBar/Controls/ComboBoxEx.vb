' Stand-in for DevComponents.DotNetBar.Controls.ComboBoxEx: a drop-down list.
Namespace DevComponents.DotNetBar.Controls
    Public Class ComboBoxEx
        Inherits System.Windows.Forms.ComboBox
        Public Property Style As eDotNetBarStyle

        ''' <summary>Fills the list with the installed font families.</summary>
        Public Sub LoadFonts()
            Items.Clear()
            For Each f As System.Drawing.FontFamily In System.Drawing.FontFamily.Families
                Items.Add(f.Name)
            Next
        End Sub
    End Class
End Namespace
