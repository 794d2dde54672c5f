' Stand-in for a host document window: a form (an MDI child of the main window) showing a document view.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McWindow
        Inherits Form
        Implements Interop.IMcWindow, Interop.McWindow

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
    End Class
End Namespace
