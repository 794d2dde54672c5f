' Stand-in for the host's McNumericUpDownForm: a numeric up-down of Double values, kept within its range.
Imports System.Windows.Forms

Namespace QuavoFen.Controls.Common.Vb
    Public Class McNumericUpDownForm
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Public Event ValueChanged As EventHandler

        Private ReadOnly _upDown As New SpinBox With {.Dock = DockStyle.Fill}

        Public Sub New()
            Height = _upDown.PreferredHeight
            Controls.Add(_upDown)
            AddHandler _upDown.ValueChanged, Sub(s, e) RaiseEvent ValueChanged(Me, e)
        End Sub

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
        Public Property Tooltip As String
        Public Property AutoSpin As Boolean
        Public Property ShowSlider As Boolean
        Public Property UpDownWidth As Long

        Public Property DecimalPlaces As Integer
            Get
                Return _upDown.DecimalPlaces
            End Get
            Set(ByVal v As Integer)
                _upDown.DecimalPlaces = v
            End Set
        End Property

        Public Property Increment As Double
            Get
                Return CDbl(_upDown.Increment)
            End Get
            Set(ByVal v As Double)
                _upDown.Increment = CDec(v)
            End Set
        End Property

        Public Property Minimum As Double
            Get
                Return CDbl(_upDown.Minimum)
            End Get
            Set(ByVal v As Double)
                _upDown.Minimum = ToDecimal(v)
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return CDbl(_upDown.Maximum)
            End Get
            Set(ByVal v As Double)
                _upDown.Maximum = ToDecimal(v)
            End Set
        End Property

        ''' <summary>The value; one outside the range is set to the nearest end of it.</summary>
        Public Property Value As Double
            Get
                Return CDbl(_upDown.Value)
            End Get
            Set(ByVal v As Double)
                _upDown.Value = Math.Min(Math.Max(ToDecimal(v), _upDown.Minimum), _upDown.Maximum)
            End Set
        End Property

        ''' <summary>A Double as a Decimal, the ends of the Decimal range where it lies beyond them (Double.MaxValue as a maximum).</summary>
        Private Shared Function ToDecimal(ByVal v As Double) As Decimal
            Return If(v >= CDbl(Decimal.MaxValue), Decimal.MaxValue, If(v <= CDbl(Decimal.MinValue), Decimal.MinValue, CDec(v)))
        End Function

        ''' <summary>The spin box. Mono's UpdateEditText leaves ChangingText set when the text it writes is the one already shown, so the next typed change (a number typed over a selection) was not taken as the user's and Value kept the old number.</summary>
        Private Class SpinBox
            Inherits NumericUpDown

            Protected Overrides Sub UpdateEditText()
                MyBase.UpdateEditText()
                ChangingText = False
            End Sub
        End Class

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
