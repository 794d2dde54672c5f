' Stand-in for the host's document windows: adds a window for a view, finds windows by title
' (the image's name), docks one to a side, and asks before a window closes. A document's window
' shows the view a connected document controller makes for it; the active window's document is
' the application's active document.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McWindows
        Implements IEnumerable

        Public Delegate Sub BeforeCloseEventHandler(ByVal Window As Interop.IMcWindow, ByRef bCancel As Boolean)
        Public Event BeforeClose As BeforeCloseEventHandler
        Public Event Activating(ByVal Window As Interop.IMcWindow, ByRef bHandled As Boolean)
        Public Event Deactivating(ByVal Window As Interop.IMcWindow, ByRef bHandled As Boolean)
        Public Event Activate(ByVal Window As McWindow, ByRef bHandled As Boolean)
        Public Event Deactivate(ByVal Window As McWindow, ByRef bHandled As Boolean)

        Private ReadOnly _app As McApplication
        Private ReadOnly _items As New List(Of McWindow)

        Friend Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        Public Function Add(ByVal view As IMcDocumentView, Optional ByVal document As IMcDocument = Nothing) As McWindow
            Dim v As QuavoFen.IQL.Display.Viewer.McView = TryCast(view.Control, QuavoFen.IQL.Display.Viewer.McView)
            Dim title As String = If(document IsNot Nothing, document.DisplayName, If(v IsNot Nothing AndAlso v.ImageToDisplay IsNot Nothing, v.ImageToDisplay.Name, ""))
            Dim w As New McWindow(view, title)
            If document IsNot Nothing Then w.Document = document
            _items.Add(w)
            AddHandler w.FormClosing, Sub(s, e)
                                          Dim cancel As Boolean = False
                                          RaiseEvent BeforeClose(w, cancel)
                                          e.Cancel = cancel
                                      End Sub
            AddHandler w.FormClosed, Sub()
                                         _items.Remove(w)
                                         If ActiveWindow Is w Then ActivateWindow(Nothing)
                                     End Sub
            ' Mono's MDI raises Activated again only after a Deactivate, which it leaves out when the main window's focus was
            ' elsewhere (on a ribbon button) as the window was left; the focus it gives the window it activates comes each time.
            AddHandler w.Activated, Sub() ActivateWindow(w)
            AddHandler w.GotFocus, Sub() ActivateWindow(w)
            ViewShown(w)
            Dim main As Form = _app.MainForm
            If main IsNot Nothing AndAlso main.IsMdiContainer Then w.MdiParent = main
            w.Show()
            ActivateWindow(w)
            Return w
        End Function

        Public ReadOnly Property ActiveWindow As McWindow

        ''' <summary>Makes a window the active one (Nothing: none is): its document becomes the application's active document.</summary>
        Public Sub ActivateWindow(ByVal window As McWindow)
            If window Is _ActiveWindow Then Return
            Dim handled As Boolean
            If _ActiveWindow IsNot Nothing Then RaiseEvent Deactivating(_ActiveWindow, handled) : RaiseEvent Deactivate(_ActiveWindow, handled)
            _ActiveWindow = window
            _app.ActiveDocument = If(window Is Nothing, Nothing, window.Document)
            If window IsNot Nothing Then RaiseEvent Activating(window, handled) : RaiseEvent Activate(window, handled)
            ' the views and the document controllers are told too
            Dim old As IMcDocumentView = If(_previous Is Nothing, Nothing, _previous.DocumentView)
            Dim [new] As IMcDocumentView = If(window Is Nothing, Nothing, window.DocumentView)
            If old IsNot Nothing Then old.OnDeactivate(old, [new])
            _previous = window
            If window Is Nothing Then Return
            If [new] IsNot Nothing Then [new].OnActivate(old, [new])
            For Each c As IMcDocumentController In _app.Controllers.Items
                Dim done As Boolean = False
                c.OnActivate(window, done)
                If done Then Exit For
            Next
        End Sub

        Private _previous As McWindow

        ''' <summary>A window shows a view (as it is added, or in place of its view: McWindow.SetDocumentView): the mouse over its image view is told with the window, and an active window's new view is told as its activation is.</summary>
        Friend Sub ViewShown(ByVal w As McWindow)
            If w.ImageView IsNot Nothing Then AddHandler w.ImageView.MouseMove, Sub(b As Integer, sh As Integer, x As Integer, y As Integer, ByRef handled As Boolean) RaiseEvent MouseMove(w, b, sh, x, y, handled)
            Dim done As Boolean
            If w Is _ActiveWindow Then RaiseEvent Activating(w, done) : RaiseEvent Activate(w, done)
        End Sub

        ''' <summary>The window whose title is this name (Nothing when there is none).</summary>
        Default Public ReadOnly Property Item(ByVal name As String, Optional ByVal index As Integer = -1) As McWindow
            Get
                Return _items.FirstOrDefault(Function(w) w.Text = name OrElse ImageName(w) = name)
            End Get
        End Property

        ''' <summary>The name of the image a window shows (Nothing when it shows none).</summary>
        Private Shared Function ImageName(ByVal w As McWindow) As String
            Dim v As QuavoFen.IQL.Display.Viewer.McView = TryCast(w.DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView)
            Return If(v IsNot Nothing AndAlso v.ImageToDisplay IsNot Nothing, v.ImageToDisplay.Name, Nothing)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>Docks a window to a side of the main window; the bar stands for the dock site.</summary>
        Public Function DockWindow(ByVal window As McWindow, ByVal side As DevComponents.DotNetBar.eDockSide, ByVal bar As DevComponents.DotNetBar.Bar) As DevComponents.DotNetBar.Bar
            If bar Is Nothing Then bar = New DevComponents.DotNetBar.Bar()
            window.Tag = side
            Return bar
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function

        ' ---- Windows of images and views, placement (members the capture commands call). ----

        Public Enum mcTabLocation
            mcTabLocationLast = 0
            mcDefault = mcTabLocationLast
            mcTabLocationAfterCurrent = 1
        End Enum

        Private _preferredSite As McWindow

        ''' <summary>The window of an image, an image name, a view or a window index; Nothing when none.</summary>
        Default Public ReadOnly Property Item(ByVal key As Object, Optional ByVal index As Integer = -1) As McWindow
            Get
                If key Is Nothing Then Return Nothing
                If TypeOf key Is String Then Return Item(CStr(key), index)
                If TypeOf key Is Integer Then Return If(CInt(key) >= 0 AndAlso CInt(key) < _items.Count, _items(CInt(key)), Nothing)
                For Each w As McWindow In _items
                    If w.Document IsNot Nothing AndAlso (w.Document Is key OrElse w.Document.Data Is key) Then Return w
                    If TypeOf key Is QuavoFen.IQL.Engine.McImage AndAlso w.Image Is key Then Return w
                    If TypeOf key Is QuavoFen.IQL.Display.Viewer.McView AndAlso w.ImageView Is key Then Return w
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>A window showing the image or view, added last or after the active window (or after the preferred site).</summary>
        Public Function Add(ByVal item As Object, Optional ByVal name As String = "", Optional ByVal activate As Boolean = True, Optional ByVal location As mcTabLocation = mcTabLocation.mcTabLocationLast) As McWindow
            Dim view As IMcDocumentView = TryCast(item, IMcDocumentView)
            If view Is Nothing Then view = _app.Controllers.CreateDocumentView(item, "")
            Dim at As Integer = If(location = mcTabLocation.mcTabLocationAfterCurrent AndAlso ActiveWindow IsNot Nothing, _items.IndexOf(ActiveWindow) + 1, _items.Count)
            If _preferredSite IsNot Nothing Then at = _items.IndexOf(_preferredSite) + 1
            _preferredSite = Nothing
            Dim previous As McWindow = ActiveWindow
            Dim w As McWindow = Add(view)
            If w.Image IsNot Nothing Then w.Image.Visible = True
            _items.Remove(w)
            _items.Insert(Math.Max(0, Math.Min(at, _items.Count)), w)
            If Not activate AndAlso previous IsNot Nothing Then Me.ActivateWindow(previous)
            Return w
        End Function

        ''' <summary>Places two windows side by side in the main window.</summary>
        Public Sub SideBySide(ByVal left As McWindow, ByVal right As McWindow)
            Dim area As System.Drawing.Size = If(_app.MainForm IsNot Nothing, _app.MainForm.ClientSize, New System.Drawing.Size(1200, 800))
            left.SetBounds(0, 0, area.Width \ 2, area.Height)
            right.SetBounds(area.Width \ 2, 0, area.Width \ 2, area.Height)
        End Sub

        ''' <summary>The next window added goes right after this one; True when it is set.</summary>
        Public Function SetPreferedDockSiteToNext(ByVal window As McWindow) As Boolean
            If window Is Nothing OrElse Not _items.Contains(window) Then Return False
            _preferredSite = window
            Return True
        End Function

        ''' <summary>Opens a window on the document with the named view (or the best the controllers give) and activates it; its image is then visible.</summary>
        Public Function Add(ByVal document As IMcDocument, Optional ByVal view As String = "", Optional ByVal activate As Boolean = True, Optional ByVal location As mcTabLocation = mcTabLocation.mcDefault) As McWindow
            Dim v As IMcDocumentView = Nothing
            For Each c As IMcDocumentController In _app.AddIns.Connected.Select(Function(a) TryCast(a.Object, IMcDocumentController)).Where(Function(x) x IsNot Nothing).OrderByDescending(Function(x) x.Priority)
                v = c.CreateDocumentView(document, view)
                If v IsNot Nothing Then Exit For
            Next
            If v Is Nothing Then v = _app.Controllers.CreateDocumentView(document.Data, view)
            Dim w As McWindow = Add(v, document)
            If w.Image IsNot Nothing Then w.Image.Visible = True
            AddHandler w.FormClosed, Sub() Closed(w)
            Return w
        End Function

        Private Sub Closed(ByVal w As McWindow)
            w.DocumentView.OnClose()
            If _items.All(Function(x) x.Document IsNot w.Document) Then
                _app.Documents.Remove(w.Document.Data)
                w.Document.OnClose()
            End If
        End Sub

        Public Function ToList() As List(Of McWindow)
            Return _items.ToList()
        End Function

        ''' <summary>A window is closing.</summary>
        Public Event Closing(ByVal Window As Interop.IMcWindow)
        ''' <summary>The mouse moved over a window's view (view coordinates).</summary>
        Public Event MouseMove(ByVal Window As Interop.IMcWindow, ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        ''' <summary>The windows of a document (or showing an image).</summary>
        Public Function Find(ByVal documentOrImage As Object) As List(Of McWindow)
            Return _items.Where(Function(w) w.Document Is documentOrImage OrElse (w.Document IsNot Nothing AndAlso w.Document.Data Is documentOrImage) OrElse w.Image Is documentOrImage).ToList()
        End Function

        ''' <summary>Closes the windows showing the image.</summary>
        Public Sub Remove(ByVal image As Object)
            For Each w As McWindow In Find(image)
                _items.Remove(w)
                w.Close()
            Next
        End Sub

        ''' <summary>Which windows play, zoom and scroll together.</summary>
        Public ReadOnly Property SyncManager As New McSyncManager()
    End Class
End Namespace
