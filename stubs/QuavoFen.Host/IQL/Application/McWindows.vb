' Stand-in for the host's document windows: each shows a document through the view that a
' connected document controller makes for it, in a child window of the main form.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McWindows
        Implements IEnumerable(Of Interop.McWindow)

        Public Enum mcTabLocation
            mcDefault = 0
        End Enum

        Private ReadOnly _app As McApplication
        Private ReadOnly _items As New List(Of Interop.McWindow)
        Private _active As Interop.McWindow

        Friend Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        ''' <summary>The window that shows the document (or image), or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal document As Object) As Interop.McWindow
            Get
                Return _items.FirstOrDefault(Function(w) w.Document Is document OrElse w.Document.Data Is document)
            End Get
        End Property

        ''' <summary>The window by its name.</summary>
        Default Public ReadOnly Property Item(ByVal name As String, ByVal index As Integer) As Interop.McWindow
            Get
                Return _items.FirstOrDefault(Function(w) w.Name = name)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>Opens a window on the document with the named view (or the best the controllers give) and activates it.</summary>
        Public Function Add(ByVal document As IMcDocument, Optional ByVal view As String = "", Optional ByVal activate As Boolean = True, Optional ByVal location As mcTabLocation = mcTabLocation.mcDefault) As Interop.McWindow
            Dim v As IMcDocumentView = Nothing
            For Each c As IMcDocumentController In _app.AddIns.Connected.Select(Function(a) TryCast(a.Object, IMcDocumentController)).Where(Function(x) x IsNot Nothing).OrderByDescending(Function(x) x.Priority)
                v = c.CreateDocumentView(document, view)
                If v IsNot Nothing Then Exit For
            Next
            Dim ctl As Control = If(TryCast(v, Control), New PictureBox With {.SizeMode = PictureBoxSizeMode.Zoom, .Image = TryCast(document.Data, QuavoFen.IQL.Engine.McImage)?.ToBitmap()})
            Dim w As New Interop.McWindow(document, v, ctl)
            _items.Add(w)
            If _app.MainForm IsNot Nothing Then
                w.Form.MdiParent = _app.MainForm
                AddHandler w.Form.Activated, Sub() ActivateWindow(w)
                w.Form.Show()
            End If
            AddHandler w.Form.FormClosed, Sub() Remove(w)
            If activate Then ActivateWindow(w)
            Return w
        End Function

        ''' <summary>Makes the window the active one: its document is the active document.</summary>
        Public Sub ActivateWindow(ByVal w As Interop.McWindow)
            If w Is _active Then Return
            Dim old As Interop.McWindow = _active
            _active = w
            If old IsNot Nothing AndAlso old.View IsNot Nothing Then old.View.OnDeactivate(old.View, w.View)
            _app.ActiveDocument = w.Document
            If w.View IsNot Nothing Then w.View.OnActivate(If(old Is Nothing, Nothing, old.View), w.View)
        End Sub

        Private Sub Remove(ByVal w As Interop.McWindow)
            If Not _items.Remove(w) Then Return
            If w Is _active Then
                _active = Nothing
                _app.ActiveDocument = Nothing
            End If
            If w.View IsNot Nothing Then w.View.OnClose()
            If _items.All(Function(x) x.Document IsNot w.Document) Then
                _app.Documents.Remove(w.Document.Data)
                w.Document.OnClose()
            End If
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Interop.McWindow) Implements IEnumerable(Of Interop.McWindow).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace
