' Stand-in for the shared controls' numeric up-down (with an optional slider): a NumericUpDown
' whose value, limits and step are doubles.
Namespace QuavoFen.Controls.Common.Vb

    Public Class McNumericUpDownForm
        Inherits Windows.Forms.NumericUpDown

        Public Sub New()
            MyBase.Maximum = Decimal.MaxValue
            MyBase.Minimum = Decimal.MinValue
        End Sub

        Public Shadows Property Value As Double
            Get
                Return CDbl(MyBase.Value)
            End Get
            Set(ByVal v As Double)
                MyBase.Value = Math.Max(MyBase.Minimum, Math.Min(MyBase.Maximum, CDec(v)))
            End Set
        End Property

        Public Shadows Property Minimum As Double
            Get
                Return CDbl(MyBase.Minimum)
            End Get
            Set(ByVal v As Double)
                MyBase.Minimum = CDec(v)
            End Set
        End Property

        Public Shadows Property Maximum As Double
            Get
                Return CDbl(MyBase.Maximum)
            End Get
            Set(ByVal v As Double)
                MyBase.Maximum = CDec(Math.Min(v, 7.9E+28))
            End Set
        End Property

        Public Shadows Property Increment As Double
            Get
                Return CDbl(MyBase.Increment)
            End Get
            Set(ByVal v As Double)
                MyBase.Increment = CDec(v)
            End Set
        End Property

        Public Property AutoSpin As Boolean
        Public Property ShowSlider As Boolean
        Public Property UpDownWidth As Integer
    End Class

End Namespace
