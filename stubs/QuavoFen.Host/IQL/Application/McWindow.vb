' Stand-in for a host document window: a form (an MDI child of the main window) showing a document view.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McWindow
        Inherits Form
        Implements Interop.IMcWindow

        Public Sub New(ByVal view As IMcDocumentView, ByVal title As String)
            DocumentView = view
            Document = If(TryCast(view, IMcDocument), view.Document)
            Text = title
            DocumentViews(view.GetType().Name) = view
            Dim c As Control = If(TryCast(view, Control), TryCast(view.Control, Control))
            If c IsNot Nothing Then
                c.Dock = DockStyle.Fill
                Controls.Add(c)
            End If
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

        ''' <summary>Shows another view of the window's document in place of the current one.</summary>
        Public Sub SetDocumentView(ByVal view As IMcDocumentView)
            If _DocumentView IsNot Nothing Then
                Dim old As Control = If(TryCast(_DocumentView, Control), TryCast(_DocumentView.Control, Control))
                If old IsNot Nothing Then Controls.Remove(old)
                _DocumentView.OnClose()
            End If
            _DocumentView = view
            DocumentViews(view.GetType().Name) = view
            Dim c As Control = If(TryCast(view, Control), TryCast(view.Control, Control))
            If c IsNot Nothing Then
                c.Dock = DockStyle.Fill
                Controls.Add(c)
            End If
        End Sub

        ' The host window's own events (in place of the form's): deactivation and the mouse on its image view.
        Public Shadows Event Deactivate(ByVal tWindow As McWindow, ByRef bHandled As Boolean)
        Public Shadows Event MouseDown(ByVal tWindow As McWindow, ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Shadows Event MouseMove(ByVal tWindow As McWindow, ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Shadows Event MouseUp(ByVal tWindow As McWindow, ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)

        ''' <summary>The viewer of the image the window shows (Nothing when it shows none).</summary>
        Public ReadOnly Property ImageView As QuavoFen.IQL.Display.Viewer.McView
            Get
                Return If(DocumentView Is Nothing, Nothing, TryCast(DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView))
            End Get
        End Property

        ''' <summary>The window's right-click menu over the image.</summary>
        Public ReadOnly Property WorkspaceMenu As New Interop.McCommandBarPopup()
    End Class
End Namespace
