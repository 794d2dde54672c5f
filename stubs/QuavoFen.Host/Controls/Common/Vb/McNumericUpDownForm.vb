' Stand-in for QuavoFen.Controls.Common.Vb.McNumericUpDownForm: a numeric spin box with a caption;
' a value outside the range is clipped to it.
Namespace QuavoFen.Controls.Common.Vb
    Public Class McNumericUpDownForm
        Inherits System.Windows.Forms.NumericUpDown

        Private _backColor As System.Drawing.Color = System.Drawing.Color.Empty

        ''' <summary>The background; a transparent one leaves the spin box's own colour (it has no see-through mode).</summary>
        Public Shadows Property BackColor As System.Drawing.Color
            Get
                Return If(_backColor.IsEmpty, MyBase.BackColor, _backColor)
            End Get
            Set(ByVal value As System.Drawing.Color)
                _backColor = value
                If value.A = 255 Then MyBase.BackColor = value
            End Set
        End Property

        Public Property Caption As String
        Public Property ShowSlider As Boolean
        Public Property UpDownWidth As Integer
        Public Property AutoSpin As Boolean
        Public Property Tooltip As String

        Public Shadows Property Value As Decimal
            Get
                Return MyBase.Value
            End Get
            Set(ByVal v As Decimal)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, v))
            End Set
        End Property
    End Class
End Namespace
