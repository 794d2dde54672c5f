' Stand-in for the host's McNumericUpDownForm: a numeric up-down of Double values, kept within its range.
Namespace QuavoFen.Controls.Common.Vb
    Public Class McNumericUpDownForm
        Inherits System.Windows.Forms.NumericUpDown

        Public Property AutoSpin As Boolean
        Public Property ShowSlider As Boolean
        Public Property UpDownWidth As Long

        ''' <summary>The value; one outside the range is set to the nearest end of it.</summary>
        Public Shadows Property Value As Double
            Get
                Return CDbl(MyBase.Value)
            End Get
            Set(ByVal v As Double)
                MyBase.Value = Math.Min(Math.Max(CDec(v), Minimum), Maximum)
            End Set
        End Property
    End Class
End Namespace
