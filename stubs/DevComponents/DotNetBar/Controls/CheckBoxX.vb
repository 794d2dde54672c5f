' Stand-in for DevComponents.DotNetBar.Controls.CheckBoxX: a check box that also raises CheckedChangedEx.
Namespace DevComponents.DotNetBar.Controls
    Public Class CheckBoxX
        Inherits System.Windows.Forms.CheckBox

        Public Event CheckedChangedEx As CheckBoxXChangeEventHandler

        Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseEvent CheckedChangedEx(Me, New CheckBoxXChangeEventArgs(If(Checked, Nothing, Me), If(Checked, Me, Nothing)))
        End Sub
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        ''' <summary>
        ''' RadioButton here changes neither look nor grouping, unlike DotNetBar's CheckBoxX.
        ''' </summary>
        Public Property CheckBoxStyle As eCheckBoxStyle
        Public Property Style As eDotNetBarStyle
    End Class

    Public Delegate Sub CheckBoxXChangeEventHandler(ByVal sender As Object, ByVal e As CheckBoxXChangeEventArgs)
End Namespace
