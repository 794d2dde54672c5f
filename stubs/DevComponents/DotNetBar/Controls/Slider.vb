' Stand-in for DevComponents.DotNetBar.Controls.Slider: a track bar whose value changes can be refused.
Namespace DevComponents.DotNetBar.Controls
    Public Class Slider
        Inherits System.Windows.Forms.TrackBar

        Private ReadOnly _item As New SliderItem()

        Public ReadOnly Property HostItem As BaseItem
            Get
                Return _item
            End Get
        End Property

        Public Overrides Property Text As String

        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(ByVal v As Integer)
                v = Math.Max(Minimum, Math.Min(Maximum, v))
                If v = MyBase.Value Then Return
                Dim e As New CancelIntValueEventArgs With {.NewValue = v}
                OnValueChanging(e)
                If Not e.Cancel Then MyBase.Value = v
            End Set
        End Property

        Public Shadows Property [Step] As Integer
            Get
                Return SmallChange
            End Get
            Set(ByVal v As Integer)
                SmallChange = Math.Max(1, v)
            End Set
        End Property

        Protected Overridable Sub OnValueChanging(ByVal e As CancelIntValueEventArgs)
        End Sub

        Protected Overridable Sub OnIncreaseButtonClick(ByVal e As System.EventArgs)
            Value += [Step]
        End Sub

        Protected Overridable Sub OnDecreaseButtonClick(ByVal e As System.EventArgs)
            Value -= [Step]
        End Sub
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property LabelVisible As Boolean = True
        Public Property LabelWidth As Integer
        Public Property Style As eDotNetBarStyle
    End Class
End Namespace
