' Stand-in for the host's up-down ribbon item: a captioned number with a range and a step.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace QuavoFen.Controls.Common.Vb
    Public Class McUpDownItem
        Inherits DevComponents.DotNetBar.BaseItem
        Implements ISupportInitialize

        Public Property ItemSpacing As Integer
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle()
        Public ReadOnly Property TitleStyle As New DevComponents.DotNetBar.ElementStyle()

        Public Property Caption As String
        Public Property AlwaysShowCaption As Boolean
        Public Property AlwaysShowImage As Boolean
        Public Property CenterValue As Double
        Public Property MarkCenterValue As Boolean
        Public Property DigitsAfterDecimal As Integer
        Public Property Minimum As Double
        Public Property Maximum As Double = 100
        Public Property MenuVisibility As DevComponents.DotNetBar.eMenuVisibility
        Public Property RecentlyUsed As Boolean
        Public Property RoundByValueStep As Boolean
        Public Property SliderLog As Boolean
        Public Property SliderLogBase As Double
        Public Property TextAlignment As System.Drawing.StringAlignment
        Public Property TextBoxWidth As Integer
        Public Property TextWidth As Integer
        Public Property UseSlider As Boolean
        Public Property ValueAlignment As HorizontalAlignment
        Public Property ValueInRange As Boolean
        Public Property ValueStep As Double = 1
        Public Property Warning As Boolean

        Public Event ValueChanged As EventHandler

        Private _value As Single
        ''' <summary>The number (NaN shows empty); a change raises ValueChanged.</summary>
        Public Property Value As Single
            Get
                Return _value
            End Get
            Set(ByVal v As Single)
                If _value.Equals(v) Then Return
                _value = v
                If _box IsNot Nothing Then _box.Text = If(Single.IsNaN(v), "", v.ToString())
                If Not _initializing Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ' While the designer sets it up (BeginInit to EndInit) a value change tells nobody.
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
        End Sub

        Private _box As TextBox

        Protected Overrides Function CreateItemControl() As Control
            Dim p As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
            Dim caption As New Label With {.Text = Text, .AutoSize = True, .Anchor = AnchorStyles.Left}
            ' The label shows the item's Text, which the parts set after the designer made the control (the item gives its control its Text).
            AddHandler p.TextChanged, Sub() caption.Text = p.Text
            p.Controls.Add(caption)
            Dim t As New TextBox With {.Width = Math.Max(40, TextBoxWidth), .Text = If(Double.IsNaN(Value), "", Value.ToString())}
            _box = t
            ' The typed number is taken as the box is left (Tab) or on Enter.
            Dim take As EventHandler = Sub()
                                           Dim d As Double
                                           If Double.TryParse(t.Text, d) Then Value = CSng(Math.Max(Minimum, Math.Min(Maximum, d)))
                                       End Sub
            AddHandler t.Validated, take
            AddHandler t.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then take(s, e)
            p.Controls.Add(t)
            Return p
        End Function
        Public Property AutoCollapseOnClick As Boolean
        Public Property GlobalItem As Boolean
        Public Property Image As System.Drawing.Image
        Public Property ImageFixedSize As System.Drawing.Size
        Private _initializing As Boolean

        Public Property MenuSideBar As Boolean
        ''' <summary>The format of the value's text (as Double.ToString takes it).</summary>
        Public Property ValueFormat As String = ""
    End Class
End Namespace
