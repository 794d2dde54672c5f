' Stand-in for the host's document windows: adds windows for images and views to the main window,
' finds them by image, image name or view, and arranges them.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Application
    Public Class McWindows
        Implements IEnumerable

        Public Enum mcTabLocation
            mcTabLocationLast = 0
            mcTabLocationAfterCurrent = 1
        End Enum

        Private ReadOnly _app As McApplication
        Private ReadOnly _items As New List(Of McWindow)
        Private _preferredSite As McWindow

        Friend Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>The window of an image, an image name, a view or a window index; Nothing when none.</summary>
        Default Public ReadOnly Property Item(ByVal key As Object, Optional ByVal index As Integer = -1) As McWindow
            Get
                _items.RemoveAll(Function(w) w.IsDisposed)
                If key Is Nothing Then Return Nothing
                If TypeOf key Is Integer Then Return If(CInt(key) >= 0 AndAlso CInt(key) < _items.Count, _items(CInt(key)), Nothing)
                For Each w As McWindow In _items
                    If TypeOf key Is McImage AndAlso w.Image Is key Then Return w
                    If TypeOf key Is String AndAlso w.Image IsNot Nothing AndAlso w.Image.Name = CStr(key) Then Return w
                    If TypeOf key Is McView AndAlso w.DocumentViews.Values.Any(Function(v) v.Control Is key) Then Return w
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>A window showing the image (or the view), added after the last one or after the active one.</summary>
        Public Function Add(ByVal item As Object, Optional ByVal name As String = "", Optional ByVal activate As Boolean = True, Optional ByVal location As mcTabLocation = mcTabLocation.mcTabLocationLast) As McWindow
            Dim view As IMcDocumentView = TryCast(item, IMcDocumentView)
            Dim image As McImage = TryCast(item, McImage)
            If view Is Nothing Then view = _app.Controllers.CreateDocumentView(image, "McImageView")
            If image Is Nothing AndAlso TypeOf view.Control Is McView Then image = CType(view.Control, McView).ImageToDisplay
            Dim w As New McWindow(New McImageDocument(image), view, If(TryCast(view, McDocumentView)?.ViewClass, "McImageView"))
            If image IsNot Nothing Then image.Visible = True
            Dim main As Form = _app.MainForm
            If main IsNot Nothing AndAlso main.IsMdiContainer Then w.MdiParent = main
            Dim at As Integer = If(location = mcTabLocation.mcTabLocationAfterCurrent AndAlso _app.ActiveWindow IsNot Nothing, _items.IndexOf(_app.ActiveWindow) + 1, _items.Count)
            If _preferredSite IsNot Nothing Then
                at = _items.IndexOf(_preferredSite) + 1
                _preferredSite = Nothing
            End If
            _items.Insert(Math.Max(0, Math.Min(at, _items.Count)), w)
            AddHandler w.Activated, Sub() _app.ActiveWindow = w
            AddHandler w.FormClosed, Sub()
                                         _items.Remove(w)
                                         If _app.ActiveWindow Is w Then _app.ActiveWindow = Nothing
                                     End Sub
            w.Show()
            If activate OrElse _app.ActiveWindow Is Nothing Then _app.ActiveWindow = w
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

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.ToList().GetEnumerator()
        End Function
    End Class
End Namespace
