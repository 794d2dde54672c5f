' Stand-in for the display's bitmap object: a rectangle that shows a frame of an image.
Imports System.Drawing
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjBitmap
        Inherits McGraphObjRect

        Public ReadOnly Property Image As McImage
        Public ReadOnly Property FrameIndex As Integer
        Public Property ShowRectangle As Boolean = True
        Private _bitmap As Bitmap
        Private WithEvents _shown As McImage

        ''' <summary>Shows the frame of the image; a new object takes the image's size.</summary>
        Public Sub SetBitmap(ByVal image As McImage, ByVal frame As Integer, Optional ByVal options As McGraphObjBitmapOptions = 0, Optional ByVal a As Object = Nothing, Optional ByVal b As Object = Nothing)
            _Image = image
            _FrameIndex = Math.Max(0, frame)
            _bitmap = Nothing
            _shown = image
            If R = L AndAlso B = T Then
                R = L + image.Width
                B = T + image.Height
            End If
            Overlay?.Changed()
        End Sub

        ''' <summary>A change of the image's pixels or lookup table redraws the object.</summary>
        Private Sub _shown_DisplayChanged(ByVal image As McImage) Handles _shown.DisplayChanged
            _bitmap = Nothing
            Overlay?.Changed()
        End Sub

        ''' <summary>The image's size in pixels (a LONGPOINT), Nothing without an image.</summary>
        Public ReadOnly Property NaturalSize As Object
            Get
                If Image Is Nothing Then Return Nothing
                Return New LONGPOINT With {.x = Image.Width, .y = Image.Height}
            End Get
        End Property

        Friend Overrides Sub Draw(ByVal g As Graphics)
            If Image IsNot Nothing Then
                If _bitmap Is Nothing Then _bitmap = Image.ToBitmap(FrameIndex)
                g.DrawImage(_bitmap, Bounds)
            End If
            If ShowRectangle OrElse Selected Then MyBase.Draw(g)
        End Sub

        Private _palette As Object

        ''' <summary>The bitmap's palette (the argument says whether it applies to the display; one palette here).</summary>
        Public Property Palette(ByVal display As Boolean) As Object
            Get
                Return _palette
            End Get
            Set(ByVal value As Object)
                _palette = value
            End Set
        End Property
    End Class
End Namespace
