' Stand-in for the ThresholdTool add-in's segmentation class: a named intensity range and its colour.
Namespace QuavoFen.Addins.ThresholdTool
    Public Class SegmentationClass
        Public Sub New(ByVal name As String, ByVal color As System.Drawing.Color, ByVal thresholds As Double())
            Me.Name = name
            Me.Color = color
            Me.Thresholds = thresholds
        End Sub

        Public Property Name As String
        Public Property Color As System.Drawing.Color
        ''' <summary>The intensity range {low, high}.</summary>
        Public Property Thresholds As Double()

        ''' <summary>The name shown for the class (its Name).</summary>
        Public Property DisplayName As String
            Get
                Return Name
            End Get
            Set(ByVal value As String)
                Name = value
            End Set
        End Property

        ''' <summary>The colour the class shows with on the image (its Color).</summary>
        Public ReadOnly Property OvrColor As System.Drawing.Color
            Get
                Return Color
            End Get
        End Property
    End Class
End Namespace
