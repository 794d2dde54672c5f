' Stand-in for DevComponents.DotNetBar.ButtonX: a button that can stay checked (AutoCheckOnClick toggles it before Click).
Imports System.Drawing

Namespace DevComponents.DotNetBar
    Public Class ButtonX
        Inherits System.Windows.Forms.Button

        Public Event CheckedChanged As EventHandler

        Public Property AutoCheckOnClick As Boolean
        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        Public Property FocusCuesEnabled As Boolean = True
        Public Property ImagePosition As eImagePosition
        Public Property PressedImage As Image
        Public Property TextAlignment As eButtonTextAlignment
        Public Property ImageFixedSize As Size

        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                FlatStyle = If(value, Windows.Forms.FlatStyle.Flat, Windows.Forms.FlatStyle.Standard)
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If AutoCheckOnClick Then Checked = Not Checked
            MyBase.OnClick(e)
        End Sub
    End Class
End Namespace
