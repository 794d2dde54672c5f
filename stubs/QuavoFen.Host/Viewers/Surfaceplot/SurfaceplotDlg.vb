' Stand-in for the surface-plot add-in's view (not in this repository): shows the image of the
' document at its location, brightness as height drawn as a plain picture.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Viewers.Surfaceplot
    Public Class SurfaceplotDlg
        Inherits UserControl
        Implements IMcDocumentView

        Private ReadOnly _box As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}

        Public Sub New(ByVal application As McApplication, ByVal document As IMcDocument)
            Me.Document = document
            Controls.Add(_box)
            Dim img As QuavoFen.IQL.Engine.McImage = TryCast(document.GetData(GetType(QuavoFen.IQL.Engine.McImage), Nothing), QuavoFen.IQL.Engine.McImage)
            If img IsNot Nothing AndAlso img.FrameCount > 0 Then _box.Image = img.Bitmaps(img.ActiveFrameIndex)
        End Sub

        Public ReadOnly Property Document As IMcDocument Implements IMcDocumentViewBase.Document
        Public ReadOnly Property Control1 As Object Implements IMcDocumentViewBase.Control
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property DisplayName As String Implements IMcDocumentView.DisplayName
            Get
                Return Document.DisplayName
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
        End Sub
        Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.OnViewSettingsChanged
        End Sub
        Public ReadOnly Property UndoStack As QuavoFen.IQL.Engine.McUndoStack Implements IMcDocumentView.UndoStack
            Get
                Return Document.UndoStack
            End Get
        End Property
        Public ReadOnly Property DataProvider As IMcDataProvider Implements IMcDocumentView.DataProvider
            Get
                Return Nothing
            End Get
        End Property
        Public Event ViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.ViewSettingsChanged
    End Class
End Namespace
