' Stand-in for DevComponents.DotNetBar.ButtonX: a button that can stay checked and hold sub-items (a drop-down).
Namespace DevComponents.DotNetBar
    Public Class ButtonX
        Inherits System.Windows.Forms.Button

        Private _checked As Boolean
        Public Event CheckedChanged As System.EventHandler

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                OnCheckedChanged(System.EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnCheckedChanged(ByVal e As System.EventArgs)
            RaiseEvent CheckedChanged(Me, e)
        End Sub

        Public ReadOnly Property SubItems As New SubItemsCollection(Nothing)
        Public Property AntiAlias As Boolean
        Public Property AutoCheckOnClick As Boolean
        Public Property AutoExpandOnClick As Boolean
        Public Property CallBasePaintBackground As Boolean
        Public Property ColorTable As eButtonColor
        Public Property ImageFixedSize As System.Drawing.Size
        Public Property Style As eDotNetBarStyle
        Public Property TextAlignment As eButtonTextAlignment
        Public Property FocusCuesEnabled As Boolean = True
        Public Shadows Property ImagePosition As eImagePosition

        ''' <summary>The command a click runs.</summary>
        Public Property Command As Command

        Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
            If AutoCheckOnClick Then Checked = Not Checked
            MyBase.OnClick(e)
            If Command IsNot Nothing Then Command.Execute(Nothing)
        End Sub
    End Class
End Namespace
