' Stand-in for DevComponents.DotNetBar.MessageBoxEx: the Windows Forms message box.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' Each overload passes its arguments to the matching MessageBox.Show overload, so DotNetBar's
    ''' own styled dialog never appears.
    ''' </summary>
    Public NotInheritable Class MessageBoxEx
        Public Shared Function Show(ByVal text As String) As DialogResult
            Return MessageBox.Show(text)
        End Function

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function

        Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon)
        End Function
    End Class
End Namespace
