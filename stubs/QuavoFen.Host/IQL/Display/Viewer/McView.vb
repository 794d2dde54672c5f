' Stand-in for the host's image viewer: shows an image (its first frame) at a magnification and
' repaints while the image changes (a live preview).
Imports System.Drawing
Imports System.Windows.Forms
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Display.Viewer
    Public Class McView
        Inherits Control

        Public Event PropertyChanged(ByVal lPropertyDispID As mcViewPropertyDispID)

        Private _image As McImage
        Private _magnification As Double = 1.0
        Private WithEvents _refresh As New Timer With {.Interval = 100}

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.Black
        End Sub

        Public Property ImageToDisplay As McImage
            Get
                Return _image
            End Get
            Set(ByVal value As McImage)
                _image = value
                _refresh.Enabled = value IsNot Nothing
                Invalidate()
                RaiseEvent PropertyChanged(mcViewPropertyDispID.mcViewPropertyImage)
            End Set
        End Property

        Public Property Magnification As Double
            Get
                Return _magnification
            End Get
            Set(ByVal value As Double)
                _magnification = value
                Invalidate()
                RaiseEvent PropertyChanged(mcViewPropertyDispID.mcViewPropertyMagnification)
            End Set
        End Property

        ''' <summary>Zoom mode flags of the view (bits 0-1: 1 = fit to the window).</summary>
        Public Property AutoZoomMode As Integer

        ''' <summary>The overlays drawn over the image.</summary>
        Public ReadOnly Property Overlays As New List(Of QuavoFen.IQL.Display.Overlays.McGraphOverlay)

        Private Sub RefreshTick(ByVal sender As Object, ByVal e As EventArgs) Handles _refresh.Tick
            If Visible Then Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _image Is Nothing OrElse _image.IsClosed Then Return
            Dim bmp As Bitmap = _image.Bitmap
            e.Graphics.DrawImage(bmp, New RectangleF(0, 0, CSng(bmp.Width * _magnification), CSng(bmp.Height * _magnification)))
            For Each o As QuavoFen.IQL.Display.Overlays.McGraphOverlay In Overlays
                o.Draw(e.Graphics, _magnification)
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _refresh.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
