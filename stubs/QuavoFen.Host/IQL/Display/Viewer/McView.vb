' Stand-in for the host display's image view: a control that shows an image's first frame.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Display.Viewer
    Public Class McView
        Inherits UserControl

        Private ReadOnly _box As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}
        Private _image As McImage

        Public Sub New()
            Controls.Add(_box)
        End Sub

        Public ReadOnly Property ImageToDisplay As McImage
            Get
                Return _image
            End Get
        End Property

        Public Sub SetImageToDisplay(ByVal image As McImage)
            _image = image
            RefreshImage()
        End Sub

        ''' <summary>Shows the image's current pixels again (after they changed).</summary>
        Public Sub RefreshImage()
            _box.Image = If(_image IsNot Nothing AndAlso _image.FrameCount > 0, _image.Bitmaps(0), Nothing)
        End Sub
    End Class
End Namespace
