' Stand-in for the display's AxMcView control: draws the active frame of the image to display,
' magnified or zoomed to fit, over the display's background.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Display.Viewer

Namespace QuavoFen.IQL.Display.AxViewer
    Public Class AxMcView
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public ReadOnly Property Display As New McDisplay()
        Public Property ViewerGroup As mcViewGroupEnum
        Public Property AutoZoomMode As mcAutoZoomMode
        Public Property OcxState As AxHost.State

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Public Property Magnification As Double
            Get
                Return Display.Magnification
            End Get
            Set(ByVal value As Double)
                Display.Magnification = value
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property ImageToDisplay As QuavoFen.IQL.Engine.McImage
            Get
                Return Display.Image
            End Get
        End Property

        Public Sub SetImageToDisplay(ByVal image As QuavoFen.IQL.Engine.McImage)
            Display.Image = image
            If image IsNot Nothing AndAlso (AutoZoomMode And mcAutoZoomMode.mcAutoZoomFill) <> 0 AndAlso image.Width > 0 AndAlso Width > 0 Then
                Display.Magnification = Math.Min(Width / image.Width, Height / Math.Max(1, image.Height))
            End If
            Invalidate()
        End Sub

        Public Function GetOcx() As Object
            Return Me
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using b As System.Drawing.Bitmap = Display.Render()
                e.Graphics.DrawImage(b, 0, 0)
            End Using
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
