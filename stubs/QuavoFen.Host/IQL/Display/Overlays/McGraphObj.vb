' Stand-in for the host overlay's graphic object: its class, style flags, colours and selection.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObj
        Private _style As mcGraphObjStyle = mcGraphObjStyle.mcGraphObjStyleVisible

        Public Sub New(ByVal className As String)
            Me.ClassName = className
        End Sub

        Public ReadOnly Property ClassName As String
        Public Property Selected As Boolean
        Public Property ZoomWithImage As Boolean = True
        Public Property ZoomWithImageLimit As Integer
        Public Property FillColor As Integer
        Public Property FillStyle As mcGraphObjFillStyle
        Public Property Opacity As Integer = 100
        Public Property BorderStyle As mcGraphObjBorderStyle = mcGraphObjBorderStyle.mcGraphObjBorderSolid
        Public Property BorderColor As Integer
        Public Property BorderWidth As Integer = 1

        ''' <summary>The style bits of the mask; setting writes the value's bits within the mask.</summary>
        Public Overridable Property Style(ByVal mask As mcGraphObjStyle) As mcGraphObjStyle
            Get
                Return _style And mask
            End Get
            Set(ByVal value As mcGraphObjStyle)
                _style = (_style And Not mask) Or (value And mask)
            End Set
        End Property

        ''' <summary>Copies the look of another object (a template).</summary>
        Friend Overridable Sub CopyFrom(ByVal t As McGraphObj)
            ZoomWithImage = t.ZoomWithImage
            ZoomWithImageLimit = t.ZoomWithImageLimit
            FillColor = t.FillColor
            FillStyle = t.FillStyle
            Opacity = t.Opacity
            BorderStyle = t.BorderStyle
            BorderColor = t.BorderColor
            BorderWidth = t.BorderWidth
            _style = t._style
        End Sub

        Friend Overridable Sub Draw(ByVal g As System.Drawing.Graphics, ByVal mag As Double)
        End Sub

        Protected Shared Function ToColor(ByVal bgr As Integer) As System.Drawing.Color
            Return System.Drawing.Color.FromArgb(bgr And &HFF, (bgr >> 8) And &HFF, (bgr >> 16) And &HFF)
        End Function
    End Class
End Namespace
