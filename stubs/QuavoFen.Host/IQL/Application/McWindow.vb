' Stand-in for a host document window: a form (an MDI child of the main window) showing a document view.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McWindow
        Inherits DevComponents.DotNetBar.RibbonForm
        Implements Interop.IMcWindow, Interop.McWindow

        Public Sub New(ByVal view As IMcDocumentView, ByVal title As String)
            DocumentView = view
            Document = If(TryCast(view, IMcDocument), If(view.Document, McImageDocument.Of(view)))
            Text = title
            ' A document window opens with room for its image beside a docked panel of its view (at the form's default size,
            ' 300 x 300, a set window's colour composite panel, 296 px with its splitter, left the image none: Zoom 0%).
            Size = New System.Drawing.Size(640, 480)
            DocumentViews(view.GetType().Name) = view
            _viewClass = view.GetType().Name
            Dim c As Control = If(TryCast(view, Control), TryCast(view.Control, Control))
            If c IsNot Nothing Then
                c.Dock = DockStyle.Fill
                Controls.Add(c)
            End If
            ' A view that takes a document of the image it is handed (part 006's McImageView) makes it the window's.
            Dim viewer As QuavoFen.IQL.Display.Viewer.McView = TryCast(view.Control, QuavoFen.IQL.Display.Viewer.McView)
            If viewer IsNot Nothing Then AddHandler viewer.PropertyChanged, Sub(id) If id = QuavoFen.IQL.Display.Viewer.mcViewPropertyDispID.mcViewPropImageToDisplay AndAlso view.Document IsNot Nothing Then Document = view.Document
        End Sub

        Public ReadOnly Property DocumentView As IMcDocumentView

        ''' <summary>The document shown (the view itself when it is its own document).</summary>
        Public Property Document As IMcDocument Implements Interop.IMcWindow.Document
        Public ReadOnly Property DocumentViews As New Dictionary(Of String, IMcDocumentView)

        Public Shadows ReadOnly Property Name As String Implements Interop.IMcWindow.Name
            Get
                Return Text
            End Get
        End Property

        ' ---- Kind, document, views and the notification balloon (members the capture commands call). ----

        Public Enum mcIconFlags
            miImage = 0
            miPreviewImage = 1
            miStream = 2
        End Enum

        Public Enum NotificationImages
            miNone = 0
            miWarningMessage = 1
        End Enum

        ''' <summary>The icon kind the window shows (image, live preview, stream).</summary>
        Public Property IconFlags As mcIconFlags

        Private _viewClass As String

        ''' <summary>The class of the view shown (its key in DocumentViews); set after the view shown was taken out of DocumentViews (part 005 at the end of a stream), the window shows its document in a view of that class.</summary>
        Public Property DocumentViewClass As String
            Get
                Return _viewClass
            End Get
            Set(ByVal value As String)
                _viewClass = value
                If Document Is Nothing OrElse DocumentViews.ContainsValue(DocumentView) Then Return
                Dim view As IMcDocumentView = McApplication.ThisApplication.Controllers.CreateDocumentView(Document, value)
                If view IsNot Nothing Then SetDocumentView(view)
            End Set
        End Property

        ''' <summary>The image viewer of the window.</summary>
        Public ReadOnly Property ImageView As QuavoFen.IQL.Display.Viewer.McView Implements Interop.IMcWindow.View
            Get
                For Each v As IMcDocumentView In DocumentViews.Values
                    If TypeOf v.Control Is QuavoFen.IQL.Display.Viewer.McView Then Return CType(v.Control, QuavoFen.IQL.Display.Viewer.McView)
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>The image shown.</summary>
        Public ReadOnly Property Image As QuavoFen.IQL.Engine.McImage
            Get
                Return ImageView?.ImageToDisplay
            End Get
        End Property


        Public ReadOnly Property BalloonTitle As String
        Public ReadOnly Property BalloonText As String
        Public ReadOnly Property BalloonCommand As String
        Public ReadOnly Property BalloonVisible As Boolean

        ''' <summary>Shows a notification over the window; its link runs the command.</summary>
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

        ''' <summary>Shows another view of the window's document in place of the current one.</summary>
        Public Sub SetDocumentView(ByVal view As IMcDocumentView)
            If _DocumentView IsNot Nothing Then
                Dim old As Control = If(TryCast(_DocumentView, Control), TryCast(_DocumentView.Control, Control))
                If old IsNot Nothing Then Controls.Remove(old)
                ' A view taken out of DocumentViews is closed by whoever took it out; the window's own goes: out of DocumentViews, closed and disposed.
                If DocumentViews.ContainsValue(_DocumentView) Then
                    DocumentViews.Remove(DocumentViews.First(Function(kv) kv.Value Is _DocumentView).Key)
                    _DocumentView.OnClose()
                    If old IsNot Nothing Then old.Dispose()
                End If
            End If
            _DocumentView = view
            DocumentViews(view.GetType().Name) = view
            _viewClass = view.GetType().Name
            Dim c As Control = If(TryCast(view, Control), TryCast(view.Control, Control))
            If c IsNot Nothing Then
                c.Dock = DockStyle.Fill
                Controls.Add(c)
            End If
            If McApplication.ThisApplication IsNot Nothing Then McApplication.ThisApplication.Windows.ViewShown(Me)
            ' The view that takes the active window's place is the active view.
            If McApplication.ThisApplication IsNot Nothing AndAlso McApplication.ThisApplication.Windows.ActiveWindow Is Me Then view.OnActivate(Nothing, view)
        End Sub

        ' The host window's own events (in place of the form's): deactivation and the mouse on its image view.
        Public Shadows Event Deactivate(ByVal tWindow As McWindow, ByRef bHandled As Boolean)
        Public Shadows Event MouseDown(ByVal tWindow As McWindow, ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Shadows Event MouseMove(ByVal tWindow As McWindow, ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Shadows Event MouseUp(ByVal tWindow As McWindow, ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)

        ''' <summary>The window's right-click menu over the image.</summary>
        Public ReadOnly Property WorkspaceMenu As New Interop.McCommandBarPopup()
        ''' <summary>The view the window's document view wraps (its own view when it wraps none).</summary>
        Public Function GetBaseDocumentView() As IMcDocumentView
            Dim wrapper As IMcHasBaseDocumentView = TryCast(DocumentView, IMcHasBaseDocumentView)
            Return If(wrapper Is Nothing, DocumentView, wrapper.BaseDocumentView)
        End Function

        ''' <summary>The image view of the window (the same as ImageView).</summary>
        Public ReadOnly Property View As QuavoFen.IQL.Display.Viewer.McView
            Get
                Return ImageView
            End Get
        End Property

        ''' <summary>The window's title.</summary>
        Public ReadOnly Property Caption As String
            Get
                Return Name
            End Get
        End Property
    End Class
End Namespace
