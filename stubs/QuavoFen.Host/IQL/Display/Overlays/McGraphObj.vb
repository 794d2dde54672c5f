' Stand-in for a graphic object of an overlay: its two corner handles (its geometry), style bits,
' colours, text and font.
Namespace QuavoFen.IQL.Display.Overlays

    Public Class McGraphObj
        Private _style As mcGraphObjStyle = mcGraphObjStyle.mcGraphObjStyleVisible

        Public Property UserData As Object
        Public Property TextColor As Integer
        Public Property Opacity As Integer = 100
        Public Property FillStyle As mcGraphObjFillStyle
        Public Property AutoSize As Boolean
        Public Property WordBreak As Boolean
        Public Property ZoomWithImage As Boolean
        Public Overridable Property Text As String = ""
        Public Property Font As Object = New McStdFont()
        Public Property Near As Drawing.PointF
        Public Property Far As Drawing.PointF
        ''' <summary>True once the object is complete (NotifyCreationComplete).</summary>
        Public Property IsComplete As Boolean

        Public Property Style(ByVal bits As mcGraphObjStyle) As mcGraphObjStyle
            Get
                Return _style And bits
            End Get
            Set(ByVal value As mcGraphObjStyle)
                _style = (_style And Not bits) Or (value And bits)
            End Set
        End Property

        Public Sub NotifyCreationComplete()
            IsComplete = True
        End Sub

        Public Sub SetHandle(ByVal handle As mcHandleNumber, ByVal x As Single, ByVal y As Single, ByVal notify As Boolean, ByVal constrain As Boolean)
            If handle = mcHandleNumber.mcHandleNearCorner Then Near = New Drawing.PointF(x, y) Else Far = New Drawing.PointF(x, y)
        End Sub

        ''' <summary>The size: of the text in its font for an auto-sized text, else between the handles.</summary>
        Public Overridable Sub GetSize(ByRef width As Single, ByRef height As Single)
            width = Math.Abs(Far.X - Near.X)
            height = Math.Abs(Far.Y - Near.Y)
        End Sub

        Public Property Selected As Boolean
        Public Property FillColor As Integer
        Public Property BorderColor As Integer
        Public Property BorderWidth As Integer = 1
        ''' <summary>The overlay the object belongs to.</summary>
        Public Property Overlay As McGraphOverlay

        ''' <summary>Moves the object so that its near corner is at (x, y), keeping its size.</summary>
        Public Sub SetPosition(ByVal x As Single, ByVal y As Single, ByVal notify As Boolean, ByVal constrain As Boolean)
            Dim dx As Single = x - Near.X, dy As Single = y - Near.Y
            Near = New Drawing.PointF(x, y)
            Far = New Drawing.PointF(Far.X + dx, Far.Y + dy)
        End Sub

        ''' <summary>The bounding box: left, top, right, bottom.</summary>
        Public Sub GetBounds(ByRef left As Object, ByRef top As Object, ByRef right As Object, ByRef bottom As Object)
            left = Math.Min(Near.X, Far.X)
            top = Math.Min(Near.Y, Far.Y)
            right = Math.Max(Near.X, Far.X)
            bottom = Math.Max(Near.Y, Far.Y)
        End Sub

        ''' <summary>Takes the object off its overlay.</summary>
        Public Sub Remove(Optional ByVal notify As Boolean = True)
            If Overlay IsNot Nothing Then Overlay.Remove(Me)
            Overlay = Nothing
        End Sub

        ' ---- Class, handles, border and label (members the capture region selection calls). ----

        Public ReadOnly Property ClassName As String
            Get
                Return Me.GetType().Name
            End Get
        End Property

        Public Property ZoomWithImageLimit As Integer
        Public Property BorderStyle As mcGraphObjBorderStyle = mcGraphObjBorderStyle.mcGraphObjBorderSolid

        Public Sub GetHandle(ByVal handle As mcHandleNumber, ByRef x As Single, ByRef y As Single)
            Dim p As Drawing.PointF = If(handle = mcHandleNumber.mcHandleNearCorner, Near, Far)
            x = p.X
            y = p.Y
        End Sub

        Private _label As McGraphObjText

        ''' <summary>The label: made when the label style bit is set, gone when it is cleared.</summary>
        Public ReadOnly Property LabelObject As McGraphObjText
            Get
                If Style(mcGraphObjStyle.mcGraphObjStyleLabel) = 0 Then Return Nothing
                If _label Is Nothing Then _label = New McGraphObjText()
                Return _label
            End Get
        End Property

        ''' <summary>Copies the look of another object (a template).</summary>
        Friend Sub CopyLookFrom(ByVal t As McGraphObj)
            ZoomWithImage = t.ZoomWithImage
            ZoomWithImageLimit = t.ZoomWithImageLimit
            FillColor = t.FillColor
            FillStyle = t.FillStyle
            Opacity = t.Opacity
            BorderStyle = t.BorderStyle
            BorderColor = t.BorderColor
            BorderWidth = t.BorderWidth
            Style(mcGraphObjStyle.mcGraphObjStyleAll) = t.Style(mcGraphObjStyle.mcGraphObjStyleAll)
        End Sub
    End Class

    Public Class McGraphObjText
        Inherits McGraphObj

        Public Overrides Sub GetSize(ByRef width As Single, ByRef height As Single)
            If Not AutoSize Then
                MyBase.GetSize(width, height)
                Return
            End If
            Dim f As stdole.Font = CType(Font, stdole.Font)
            Using font As New Drawing.Font(f.Name, CSng(Math.Max(1D, f.Size)), Drawing.GraphicsUnit.Pixel)
                Dim s As Drawing.Size = Windows.Forms.TextRenderer.MeasureText(If(Text, ""), font)
                width = s.Width
                height = s.Height
            End Using
        End Sub
    End Class

End Namespace
