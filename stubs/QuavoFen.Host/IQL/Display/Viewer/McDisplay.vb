' Stand-in for the host display behind a view: what it shows, and the engine it belongs to.
Namespace QuavoFen.IQL.Display.Viewer
    Public Class McDisplay
        Implements QuavoFen.IQL.Engine.IMcHasObject

        Public Property DisplayWhat As mcDisplayWhat

        Private ReadOnly _view As System.Windows.Forms.Control

        Public Sub New()
        End Sub

        Public Sub New(ByVal view As System.Windows.Forms.Control)
            _view = view
        End Sub


        ''' <summary>What the view of the display shows, as a bitmap.</summary>
        Public Function ToBitmap() As System.Drawing.Bitmap
            If _view Is Nothing Then Return Render()
            Dim b As New System.Drawing.Bitmap(Math.Max(1, _view.Width), Math.Max(1, _view.Height))
            _view.DrawToBitmap(b, New System.Drawing.Rectangle(0, 0, b.Width, b.Height))
            Return b
        End Function

        Public ReadOnly Property McEngineMcObject As QuavoFen.IQL.ObjectManager.McObject Implements QuavoFen.IQL.Engine.IMcHasObject.McEngineMcObject
            Get
                Return New QuavoFen.IQL.ObjectManager.McObject(QuavoFen.IQL.Engine.McEngine.Instance, "Engine", Nothing)
            End Get
        End Property

        Private ReadOnly _fill As New Dictionary(Of mcWhichFillColors, Integer)

        Public Property FillPattern As Integer
        Public Property Image As QuavoFen.IQL.Engine.McImage
        Public Property Magnification As Double = 1

        ''' <summary>A fill colour packed as B*65536 + G*256 + R.</summary>
        Public Property FillColors(ByVal which As mcWhichFillColors) As Integer
            Get
                Dim v As Integer = 0
                _fill.TryGetValue(which, v)
                Return v
            End Get
            Set(ByVal value As Integer)
                _fill(which) = value
            End Set
        End Property

        ''' <summary>What the display shows: the background and the active frame of the image, magnified.</summary>
        Public Function Render() As System.Drawing.Bitmap
            Dim frame As System.Drawing.Bitmap = If(Image Is Nothing OrElse Image.FrameCount = 0, Nothing, Image.Bitmaps(Math.Min(Image.ActiveFrameIndex, Image.FrameCount - 1)))
            Dim w As Integer = If(frame Is Nothing, 1, Math.Max(1, CInt(frame.Width * Magnification)))
            Dim h As Integer = If(frame Is Nothing, 1, Math.Max(1, CInt(frame.Height * Magnification)))
            Dim b As New System.Drawing.Bitmap(w, h)
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(b)
                Dim c As Integer = FillColors(mcWhichFillColors.mcFillColorBackGround)
                g.Clear(System.Drawing.Color.FromArgb(c And 255, (c >> 8) And 255, (c >> 16) And 255))
                If frame IsNot Nothing Then g.DrawImage(frame, 0, 0, w, h)
            End Using
            Return b
        End Function

        ''' <summary>The image drawn over the displayed one as a mask (Nothing: none).</summary>
        Public Property MaskingImage As QuavoFen.IQL.Engine.McImage

        ''' <summary>The image the display shows (the same as Image).</summary>
        Public Property ImageToDisplay As QuavoFen.IQL.Engine.McImage
            Get
                Return Image
            End Get
            Set(ByVal value As QuavoFen.IQL.Engine.McImage)
                Image = value
            End Set
        End Property

        ''' <summary>Zoom mode flags (1: fit to the window).</summary>
        Public Property AutoZoomMode As Integer

        ''' <summary>A new image of what the display shows (addToCollection: also one of the open images).</summary>
        Public Function CreateImage(Optional ByVal addToCollection As Boolean = True) As QuavoFen.IQL.Engine.McImage
            Dim im As New QuavoFen.IQL.Engine.McImage("Display", ToBitmap())
            If addToCollection Then QuavoFen.IQL.Engine.McEngine.Instance.Images.Add(im)
            Return im
        End Function

        ''' <summary>What the display shows, as a picture (a bitmap).</summary>
        Public Function CreatePicture(Optional ByVal withOverlays As Boolean = True) As McPicture
            Return New McPicture(ToBitmap())
        End Function

        Public Property MaskingLUT As Object
    End Class
End Namespace
