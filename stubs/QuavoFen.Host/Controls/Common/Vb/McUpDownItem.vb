' Stand-in for QuavoFen.Controls.Common.Vb.McUpDownItem: a bar item holding a number within a
' range (its caption and text box); setting Value keeps it in range and raises ValueChanged
' (not while the designer sets it up).
Namespace QuavoFen.Controls.Common.Vb
    Public Class McUpDownItem
        Inherits DevComponents.DotNetBar.ItemContainer
        Implements System.ComponentModel.ISupportInitialize

        Public Event ValueChanged As EventHandler

        Private _value As Double

        Public Property Minimum As Double
        Public Property Maximum As Double = 100
        Public Property DigitsAfterDecimal As Integer
        Public Property ValueStep As Double = 1
        Public Property CenterValue As Double
        Public Property AlwaysShowCaption As Boolean
        Public Property AlwaysShowImage As Boolean
        Public Property AutoCollapseOnClick As Boolean
        Public Property Font As System.Drawing.Font
        Public Property GlobalItem As Boolean
        Public Property Image As System.Drawing.Image
        Public Property ImageFixedSize As System.Drawing.Size
        Public Property MarkCenterValue As Boolean
        Public Property MenuVisibility As DevComponents.DotNetBar.eMenuVisibility
        Public Property RecentlyUsed As Boolean
        Public Property RoundByValueStep As Boolean
        Public Property SliderLog As Boolean
        Public Property SliderLogBase As Double = 10
        Public Property TextAlignment As System.Drawing.StringAlignment
        Public Property TextBoxWidth As Integer
        Public Property TextWidth As Integer
        Public Property UseSlider As Boolean
        Public Property ValueAlignment As System.Windows.Forms.HorizontalAlignment
        Public Property ValueInRange As Boolean = True
        Public Property Warning As Boolean

        Public Property Value As Double
            Get
                Return _value
            End Get
            Set(ByVal v As Double)
                If ValueInRange Then v = Math.Max(Minimum, Math.Min(Maximum, v))
                v = Math.Round(v, Math.Max(0, Math.Min(15, DigitsAfterDecimal)))
                If v = _value Then Return
                _value = v
                If Not _initializing Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ' While the designer sets it up (BeginInit to EndInit) a value change tells nobody.
        Private _initializing As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _initializing = False
        End Sub
    End Class
End Namespace
