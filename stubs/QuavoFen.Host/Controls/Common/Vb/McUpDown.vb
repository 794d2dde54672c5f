' Stand-in for the shared controls' spin box with a caption: a NumericUpDown whose value and limits
' are doubles, with digits after the decimal point, a tooltip, and a ValueChanging event raised
' before each change.
Namespace QuavoFen.Controls.Common.Vb

    Public Class McUpDown
        Inherits System.Windows.Forms.NumericUpDown

        Public Event ValueChanging(ByVal sender As Object, ByVal e As EventArgs)

        Private ReadOnly _tip As New System.Windows.Forms.ToolTip()
        Private _tooltip As String

        Public Sub New()
            MyBase.Maximum = 100
            MyBase.Minimum = 0
        End Sub

        Public Shadows Property Value As Double
            Get
                Return CDbl(MyBase.Value)
            End Get
            Set(ByVal v As Double)
                If Double.IsNaN(v) Then
                    Text = ""
                    Return
                End If
                MyBase.Value = Math.Max(MyBase.Minimum, Math.Min(MyBase.Maximum, CDec(v)))
            End Set
        End Property

        Public Shadows Property Minimum As Double
            Get
                Return CDbl(MyBase.Minimum)
            End Get
            Set(ByVal v As Double)
                MyBase.Minimum = CDec(Math.Max(v, -7.9E+28))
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

        Public Property DigitsAfterDecimal As Integer
            Get
                Return DecimalPlaces
            End Get
            Set(ByVal v As Integer)
                DecimalPlaces = Math.Max(0, v)
            End Set
        End Property

        Public Property ValueAlignment As System.Windows.Forms.HorizontalAlignment
            Get
                Return TextAlign
            End Get
            Set(ByVal v As System.Windows.Forms.HorizontalAlignment)
                TextAlign = v
            End Set
        End Property

        Public Property Caption As String
        Public Property CenterValue As Double
        Public Property MarkCenterValue As Boolean
        Public Property Command As Object
        Public Property CommandParameter As Object

        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(ByVal v As String)
                _tooltip = v
                _tip.SetToolTip(Me, v)
            End Set
        End Property

        Public Overrides Sub UpButton()
            RaiseEvent ValueChanging(Me, EventArgs.Empty)
            MyBase.UpButton()
        End Sub

        Public Overrides Sub DownButton()
            RaiseEvent ValueChanging(Me, EventArgs.Empty)
            MyBase.DownButton()
        End Sub
        ''' <summary>The step of the arrows.</summary>
        Public Property ValueStep As Double
            Get
                Return CDbl(Increment)
            End Get
            Set(ByVal value As Double)
                Increment = CDec(value)
            End Set
        End Property

        ''' <summary>True steps the value on a logarithmic scale (each step multiplies it).</summary>
        Public Property SliderLog As Boolean
    End Class

End Namespace
