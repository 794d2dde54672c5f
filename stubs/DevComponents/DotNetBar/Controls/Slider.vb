' Stand-in for DevComponents.DotNetBar.Controls.Slider: a track bar whose value changes can be refused, with its label (the
' slider's Text, LabelWidth wide, while LabelVisible) at its left, beside the track, as the real control draws it.
Namespace DevComponents.DotNetBar.Controls
    Public Class Slider
        Inherits System.Windows.Forms.Panel

        Private ReadOnly _item As New SliderItem()
        Private ReadOnly _label As New System.Windows.Forms.Label With {.Dock = System.Windows.Forms.DockStyle.Left, .TextAlign = Drawing.ContentAlignment.TopLeft, .Padding = New System.Windows.Forms.Padding(0, 5, 0, 0), .Visible = False}
        Private ReadOnly _track As New System.Windows.Forms.TrackBar With {.Dock = System.Windows.Forms.DockStyle.Fill}

        Public Event ValueChanged As EventHandler

        Public Sub New()
            Size = New Drawing.Size(200, 45)
            Controls.Add(_track)
            Controls.Add(_label)
            ' Moves the user makes on the track bar skip OnValueChanging, so only assignments to
            ' Value can be refused, whereas DotNetBar checks user moves too.
            AddHandler _track.ValueChanged, Sub(s, e) RaiseEvent ValueChanged(Me, e)
        End Sub

        Public ReadOnly Property HostItem As BaseItem
            Get
                Return _item
            End Get
        End Property

        Public Property Value As Integer
            Get
                Return _track.Value
            End Get
            Set(ByVal v As Integer)
                v = Math.Max(Minimum, Math.Min(Maximum, v))
                If v = _track.Value Then Return
                Dim e As New CancelIntValueEventArgs With {.NewValue = v}
                OnValueChanging(e)
                If Not e.Cancel Then _track.Value = v
            End Set
        End Property

        Public Property Minimum As Integer
            Get
                Return _track.Minimum
            End Get
            Set(ByVal v As Integer)
                _track.Minimum = v
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _track.Maximum
            End Get
            Set(ByVal v As Integer)
                _track.Maximum = v
            End Set
        End Property

        Public Property [Step] As Integer
            Get
                Return _track.SmallChange
            End Get
            Set(ByVal v As Integer)
                _track.SmallChange = Math.Max(1, v)
            End Set
        End Property

        Protected Overridable Sub OnValueChanging(ByVal e As CancelIntValueEventArgs)
        End Sub

        ''' <summary>
        ''' No increase or decrease buttons are shown, so nothing here calls these two, unlike
        ''' DotNetBar's slider, which shows both buttons.
        ''' </summary>
        Protected Overridable Sub OnIncreaseButtonClick(ByVal e As System.EventArgs)
            Value += [Step]
        End Sub

        Protected Overridable Sub OnDecreaseButtonClick(ByVal e As System.EventArgs)
            Value -= [Step]
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            _label.Text = Text
            ShowLabel()
            MyBase.OnTextChanged(e)
        End Sub

        Private Sub ShowLabel()
            _label.Width = LabelWidth
            _label.Visible = LabelVisible AndAlso LabelWidth > 0 AndAlso Text <> ""
        End Sub

        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Private _labelVisible As Boolean = True
        Public Property LabelVisible As Boolean
            Get
                Return _labelVisible
            End Get
            Set(ByVal v As Boolean)
                _labelVisible = v
                ShowLabel()
            End Set
        End Property
        Private _labelWidth As Integer = 38
        Public Property LabelWidth As Integer
            Get
                Return _labelWidth
            End Get
            Set(ByVal v As Integer)
                _labelWidth = v
                ShowLabel()
            End Set
        End Property
        Public Property Style As eDotNetBarStyle
    End Class
End Namespace
