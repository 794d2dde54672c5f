' Stand-in for DevComponents.DotNetBar.SliderItem: the item behind a slider control.
Namespace DevComponents.DotNetBar
    Public Class SliderItem
        Inherits BaseItem
        Public Property MouseDownPart As eSliderPart = eSliderPart.None
        Public Event ValueChanged As EventHandler
        Public Property LabelVisible As Boolean = True
        Public Property LabelWidth As Integer
        Public Property Minimum As Integer = 0
        Public Property Maximum As Integer = 100
        Public Property [Step] As Integer = 1
        Private _value As Integer

        ''' <summary>The slider's value (kept within Minimum and Maximum); a change is told by ValueChanged.</summary>
        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(ByVal v As Integer)
                v = Math.Max(Minimum, Math.Min(Maximum, v))
                If v = _value Then Return
                _value = v
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class
End Namespace
