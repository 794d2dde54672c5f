' Stand-in for the host display behind a view: what it shows, and the engine it belongs to.
Namespace QuavoFen.IQL.Display.Viewer
    Public Class McDisplay
        Implements QuavoFen.IQL.Engine.IMcHasObject, IMcDisplayEx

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
                _view?.Invalidate()
            End Set
        End Property

        ''' <summary>What the display shows: the background and its view's frame to display (else the image's active frame), magnified.</summary>
        Public Function Render() As System.Drawing.Bitmap
            Dim shown As Integer = If(TypeOf _view Is McView, CType(_view, McView).FrameToDisplay, If(Image Is Nothing, 0, Image.ActiveFrameIndex))
            Dim frame As System.Drawing.Bitmap = If(Image Is Nothing OrElse Image.FrameCount = 0, Nothing, Image.Bitmaps(Math.Max(0, Math.Min(shown, Image.FrameCount - 1))))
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
        Public Property AutoZoomMode As mcAutoZoomMode
        ''' <summary>Separate horizontal and vertical zoom (a scaled pane); setting either sets the magnification.</summary>
        Public Property MagnificationX As Double
            Get
                Return Magnification
            End Get
            Set(ByVal value As Double)
                Magnification = value
            End Set
        End Property
        Public Property MagnificationY As Double

        ''' <summary>The part of the image shown (image pixels).</summary>
        Public ReadOnly Property SourceRect As QuavoFen.IQL.ObjectManager.LONGRECT
            Get
                Dim r As New QuavoFen.IQL.ObjectManager.LONGRECT()
                If Image Is Nothing Then Return r
                Dim v As McView = TryCast(_view, McView)
                r.left = If(v Is Nothing, 0, v.Pan)
                r.top = If(v Is Nothing, 0, v.Scroll)
                r.right = If(_view Is Nothing, Image.Width, Math.Min(Image.Width, r.left + CInt(_view.Width / Math.Max(0.0001, Magnification))))
                r.bottom = If(_view Is Nothing, Image.Height, Math.Min(Image.Height, r.top + CInt(_view.Height / Math.Max(0.0001, Magnification))))
                Return r
            End Get
        End Property


        Private _commandData As Object
        Private ReadOnly _commandFlags As New Dictionary(Of mcDisplayExCommandFlags, mcDisplayExCommandFlags)

        Private Property CommandData As Object Implements IMcDisplayEx.CommandData
            Get
                Return _commandData
            End Get
            Set(ByVal value As Object)
                _commandData = value
            End Set
        End Property

        Private Property CommandFlags(ByVal flag As mcDisplayExCommandFlags) As mcDisplayExCommandFlags Implements IMcDisplayEx.CommandFlags
            Get
                Dim v As mcDisplayExCommandFlags = mcDisplayExCommandFlags.mcDisplayExCommandFlagNone
                _commandFlags.TryGetValue(flag, v)
                Return v
            End Get
            Set(ByVal value As mcDisplayExCommandFlags)
                _commandFlags(flag) = value
            End Set
        End Property

        Private Sub SetCommandFlags(ByVal flag As mcDisplayExCommandFlags, ByVal value As mcDisplayExCommandFlags) Implements IMcDisplayExCommands.set_CommandFlags
            _commandFlags(flag) = value
        End Sub
        ''' <summary>The engine object of the display.</summary>
        Public ReadOnly Property McObject As QuavoFen.IQL.ObjectManager.McObject Implements QuavoFen.IQL.Engine.IMcHasObject.McObject
            Get
                Return McEngineMcObject
            End Get
        End Property

        Private ReadOnly _children As New Dictionary(Of Object, Object)

        ''' <summary>Attributes of the display's child objects (by id).</summary>
        Public Property ValueOfChild(ByVal attribute As Object) As Object Implements QuavoFen.IQL.Engine.IMcHasObject.ValueOfChild
            Get
                Dim v As Object = Nothing
                _children.TryGetValue(attribute, v)
                Return v
            End Get
            Set(ByVal value As Object)
                _children(attribute) = value
            End Set
        End Property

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
