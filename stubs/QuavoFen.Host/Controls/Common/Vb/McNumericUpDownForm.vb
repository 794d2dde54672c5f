' Stand-in for QuavoFen.Controls.Common.Vb.McNumericUpDownForm: a numeric spin box with a caption;
' a value outside the range is clipped to it.
Namespace QuavoFen.Controls.Common.Vb
    Public Class McNumericUpDownForm
        Inherits System.Windows.Forms.NumericUpDown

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
