' Stand-in for DevComponents.DotNetBar.ButtonX: a button that can stay checked (AutoCheckOnClick toggles it before Click).
Imports System.Drawing

Namespace DevComponents.DotNetBar
    Public Class ButtonX
        Inherits System.Windows.Forms.Button

        Public Event CheckedChanged As EventHandler

        Public ReadOnly Property SubItems As New SubItemsCollection(CType(Nothing, BaseItem))
        Public Property AntiAlias As Boolean
        Public Property AutoExpandOnClick As Boolean
        Public Property CallBasePaintBackground As Boolean
        ''' <summary>The command a click runs.</summary>
        Public Property Command As Command
        Public Property AutoCheckOnClick As Boolean
        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        Public Property FocusCuesEnabled As Boolean = True
        Public Shadows Property ImagePosition As eImagePosition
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
                OnCheckedChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnCheckedChanged(ByVal e As EventArgs)
            RaiseEvent CheckedChanged(Me, e)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If AutoCheckOnClick Then Checked = Not Checked
            MyBase.OnClick(e)
            If Command IsNot Nothing Then Command.Execute(Nothing)
        End Sub
    End Class
End Namespace
