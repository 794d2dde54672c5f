' Stand-in for DevComponents.DotNetBar.CheckBoxItem: a check box (or option button) item.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class CheckBoxItem
        Inherits BaseItem

        Public Event CheckedChanged As CheckBoxChangeEventHandler

        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                ' A radio button clears the other radio buttons of its container.
                If value AndAlso CheckBoxStyle = eCheckBoxStyle.RadioButton AndAlso Parent IsNot Nothing Then
                    For Each o As CheckBoxItem In Parent.SubItems.OfType(Of CheckBoxItem)().Where(Function(x) x IsNot Me AndAlso x.CheckBoxStyle = eCheckBoxStyle.RadioButton)
                        o.Checked = False
                    Next
                End If
                CType(ItemControl, CheckBox).Checked = value
                RaiseEvent CheckedChanged(Me, New CheckBoxChangeEventArgs With {.NewChecked = Me})
            End Set
        End Property
        Public Property CheckBoxStyle As eCheckBoxStyle
        Public Property Command As Command

        Protected Overrides Sub OnClick()
            Checked = If(CheckBoxStyle = eCheckBoxStyle.RadioButton, True, Not Checked)
            MyBase.OnClick()
        End Sub

        Protected Overrides Function CreateItemControl() As Control
            Return New CheckBox With {.AutoSize = True, .AutoCheck = False}
        End Function
        Public Property CheckState As System.Windows.Forms.CheckState
            Get
                Return If(Checked, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
            End Get
            Set(ByVal value As System.Windows.Forms.CheckState)
                ' Indeterminate becomes Checked here, so CheckState never reads back
                ' Indeterminate, unlike DotNetBar's item, which keeps a third state.
                Checked = (value <> System.Windows.Forms.CheckState.Unchecked)
            End Set
        End Property
    End Class

    Public Delegate Sub CheckBoxChangeEventHandler(ByVal sender As Object, ByVal e As CheckBoxChangeEventArgs)

    Public Class CheckBoxChangeEventArgs
        Inherits EventArgs
        Public Property NewChecked As CheckBoxItem
    End Class
End Namespace
