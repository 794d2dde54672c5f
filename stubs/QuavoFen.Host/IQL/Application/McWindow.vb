' Stand-in for the host's document window: a form in the main window that shows a document's view,
' with a notification balloon.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Display.Viewer

Namespace QuavoFen.IQL.Application
    Public Class McWindow
        Inherits DevComponents.DotNetBar.RibbonForm

        Public Enum mcIconFlags
            miImage = 0
            miPreviewImage = 1
            miStream = 2
        End Enum

        Public Enum NotificationImages
            miNone = 0
            miWarningMessage = 1
        End Enum

        Private _views As New Dictionary(Of String, IMcDocumentView)

        Public Sub New(ByVal document As IMcDocument, ByVal view As IMcDocumentView, ByVal viewClass As String)
            Me.Document = document
            Text = If(TypeOf document.Data Is QuavoFen.IQL.Engine.McImage, CType(document.Data, QuavoFen.IQL.Engine.McImage).DisplayName, "")
            Size = New System.Drawing.Size(660, 520)
            DocumentViewClass = viewClass
            _views(viewClass) = view
            view.Control.Dock = DockStyle.Fill
            Controls.Add(view.Control)
        End Sub

        Public ReadOnly Property Document As IMcDocument

        ''' <summary>The icon kind the window shows (image, live preview, stream).</summary>
        Public Property IconFlags As mcIconFlags

        Public Property DocumentViewClass As String

        ''' <summary>The views of the document, by class.</summary>
        Public ReadOnly Property DocumentViews As Dictionary(Of String, IMcDocumentView)
            Get
                Return _views
            End Get
        End Property

        ''' <summary>The view of the current view class (or the first one).</summary>
        Public ReadOnly Property DocumentView As IMcDocumentView
            Get
                If _views.ContainsKey(If(DocumentViewClass, "")) Then Return _views(DocumentViewClass)
                Return _views.Values.FirstOrDefault()
            End Get
        End Property

        ''' <summary>The image viewer of the window (made for the document when the window has none).</summary>
        Public ReadOnly Property ImageView As McView
            Get
                For Each v As IMcDocumentView In _views.Values
                    If TypeOf v.Control Is McView Then Return CType(v.Control, McView)
                Next
                Dim view As New McView() With {.ImageToDisplay = TryCast(Document.Data, QuavoFen.IQL.Engine.McImage), .Dock = DockStyle.Fill}
                _views(If(DocumentViewClass, "McImageView")) = New McDocumentView(DocumentViewClass, view)
                Controls.Add(view)
                Return view
            End Get
        End Property

        ''' <summary>The image shown, from the document or the view.</summary>
        Public ReadOnly Property Image As QuavoFen.IQL.Engine.McImage
            Get
                Dim v As McView = TryCast(DocumentView?.Control, McView)
                If v IsNot Nothing AndAlso v.ImageToDisplay IsNot Nothing Then Return v.ImageToDisplay
                Return TryCast(Document.Data, QuavoFen.IQL.Engine.McImage)
            End Get
        End Property

        ' ---- The notification balloon. ----
        Public ReadOnly Property BalloonTitle As String
        Public ReadOnly Property BalloonText As String
        Public ReadOnly Property BalloonCommand As String
        Public ReadOnly Property BalloonVisible As Boolean

        ''' <summary>Shows a notification over the window; its link runs the command (with this window as the first parameter).</summary>
        Public Sub ShowBalloon(ByVal title As String, ByVal text As String, ByVal image As Object, ByVal icon As NotificationImages, ByVal timeout As Integer, ByVal command As String, ByVal parameter As Object)
            _BalloonTitle = title
            _BalloonText = text
            _BalloonCommand = command
            _BalloonVisible = True
        End Sub

        Public Sub HideBalloon()
            _BalloonVisible = False
        End Sub

        Public Sub HideWarningBox()
            _BalloonVisible = False
        End Sub
    End Class
End Namespace
