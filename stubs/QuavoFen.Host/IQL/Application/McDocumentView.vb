' Stand-in for the host's default document view: a control showing the image of an McView (its
' active frame) with the image's graphic overlays, refreshed as the view's image changes and while its pixels change (a live preview).
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McDocumentView
        Inherits UserControl
        Implements IMcDocumentView

        Private ReadOnly _box As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}
        Private ReadOnly _timer As New Timer With {.Interval = 100}

        Public Sub New(ByVal view As QuavoFen.IQL.Display.Viewer.McView)
            Me.View = view
            Controls.Add(_box)
            AddHandler view.PropertyChanged, Sub(id) RefreshImage()
            AddHandler _timer.Tick, Sub() RefreshImage()
            AddHandler _box.Paint, AddressOf PaintOverlays
            _timer.Start()
            RefreshImage()
        End Sub

        Public ReadOnly Property View As QuavoFen.IQL.Display.Viewer.McView

        Public ReadOnly Property Control As Object Implements IMcDocumentView.Control
            Get
                Return View
            End Get
        End Property

        ''' <summary>Shows the view's image as it is now.</summary>
        Public Sub RefreshImage()
            Dim img As QuavoFen.IQL.Engine.McImage = View.ImageToDisplay
            Dim bmp As Drawing.Image = Nothing
            If img IsNot Nothing AndAlso img.FrameCount > 0 Then bmp = img.Bitmaps(Math.Max(0, Math.Min(img.FrameCount - 1, img.ActiveFrameIndex)))
            If _box.Image IsNot bmp Then _box.Image = bmp Else _box.Invalidate()
        End Sub

        ''' <summary>Draws the image's graphic overlays (a snap's date/time stamp) over it, where the box shows it (zoomed to fit, centred).</summary>
        Private Sub PaintOverlays(ByVal sender As Object, ByVal e As PaintEventArgs)
            Dim img As QuavoFen.IQL.Engine.McImage = View.ImageToDisplay
            If img Is Nothing OrElse img.Width = 0 OrElse img.Height = 0 Then Return
            Dim zoom As Single = CSng(Math.Min(_box.Width / img.Width, _box.Height / img.Height))
            e.Graphics.TranslateTransform((_box.Width - img.Width * zoom) / 2, (_box.Height - img.Height * zoom) / 2)
            e.Graphics.ScaleTransform(zoom, zoom)
            For Each ov As QuavoFen.IQL.Display.Overlays.McGraphOverlay In img.GraphOverlays.Where(Function(o) o.Visible)
                ov.Draw(e.Graphics)
            Next
        End Sub

        Public Event ViewSettingsChanged As IMcDocumentView.ViewSettingsChangedEventHandler Implements IMcDocumentView.ViewSettingsChanged

        ''' <summary>The image is shown to fit, so a new size is a new zoom (in percent).</summary>
        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Dim img As QuavoFen.IQL.Engine.McImage = If(View Is Nothing, Nothing, View.ImageToDisplay)
            If img Is Nothing OrElse img.Width = 0 OrElse img.Height = 0 Then Return
            RaiseEvent ViewSettingsChanged(Me, New ViewSettingsChangedEventArgs(100 * Math.Min(Width / img.Width, Height / img.Height)))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub


        ''' <summary>The plain view shows an image, not a document of its own.</summary>
        Public ReadOnly Property Document As IMcDocument Implements IMcDocumentView.Document
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property DisplayName As String Implements IMcDocumentView.DisplayName
            Get
                Return If(View.ImageToDisplay Is Nothing, "", View.ImageToDisplay.Name)
            End Get
        End Property

        Public Function GetImage(ByVal parms As Dictionary(Of String, Object)) As Drawing.Image Implements IMcDocumentView.GetImage
            Return _box.Image
        End Function

        Public Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnActivate
        End Sub

        Public Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnDeactivate
        End Sub

        Public Sub OnClose() Implements IMcDocumentView.OnClose
            _timer.Stop()
        End Sub

        Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.OnViewSettingsChanged
        End Sub

        Public ReadOnly Property UndoStack As QuavoFen.IQL.Engine.McUndoStack Implements IMcDocumentView.UndoStack
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property DataProvider As IMcDataProvider Implements IMcDocumentView.DataProvider
            Get
                Return Nothing
            End Get
        End Property

    End Class
End Namespace
