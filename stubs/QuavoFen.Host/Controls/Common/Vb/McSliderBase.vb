' Stand-in for the shared controls' slider base: a TrackBar with a double value, a colour, a
' tooltip, ValueChanging while the thumb is dragged and ValueChanged when it is let go.
Namespace QuavoFen.Controls.Common.Vb

    Public MustInherit Class McSliderBase
        Inherits System.Windows.Forms.TrackBar
        Implements System.ComponentModel.ISupportInitialize

        Public Event ValueChanging(ByVal sender As Object, ByVal e As EventArgs)
        Public Shadows Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        Private ReadOnly _tip As New System.Windows.Forms.ToolTip()
        Private _tooltip As String
        Private _init As Boolean

        Public Sub New()
            TickStyle = System.Windows.Forms.TickStyle.None
        End Sub

        Public MustOverride Property Color As System.Drawing.Color

        Public Shadows Property Value As Double
            Get
                Return MyBase.Value
            End Get
            Set(ByVal v As Double)
                If Double.IsNaN(v) Then Return
                Dim n As Integer = CInt(Math.Max(Minimum, Math.Min(Maximum, Math.Round(v))))
                If n = MyBase.Value Then Return
                MyBase.Value = n
                If Not _init Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(ByVal v As String)
                _tooltip = v
                _tip.SetToolTip(Me, v)
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
        End Sub

        Protected Overrides Sub OnScroll(ByVal e As EventArgs)
            MyBase.OnScroll(e)
            RaiseEvent ValueChanging(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseUp(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
