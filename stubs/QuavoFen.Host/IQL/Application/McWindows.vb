' Stand-in for the host's document windows: adds a window for a view, finds windows by title
' (the image's name), docks one to a side, and asks before a window closes.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McWindows
        Implements IEnumerable

        Public Delegate Sub BeforeCloseEventHandler(ByVal Window As Interop.IMcWindow, ByRef bCancel As Boolean)
        Public Event BeforeClose As BeforeCloseEventHandler

        Private ReadOnly _app As McApplication
        Private ReadOnly _items As New List(Of McWindow)

        Friend Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        Public Function Add(ByVal view As IMcDocumentView) As McWindow
            Dim v As QuavoFen.IQL.Display.Viewer.McView = TryCast(view.Control, QuavoFen.IQL.Display.Viewer.McView)
            Dim title As String = If(v IsNot Nothing AndAlso v.ImageToDisplay IsNot Nothing, v.ImageToDisplay.Name, "")
            Dim w As New McWindow(view, title)
            _items.Add(w)
            AddHandler w.FormClosing, Sub(s, e)
                                          Dim cancel As Boolean = False
                                          RaiseEvent BeforeClose(w, cancel)
                                          e.Cancel = cancel
                                      End Sub
            AddHandler w.FormClosed, Sub() _items.Remove(w)
            Dim main As Form = _app.MainForm
            If main IsNot Nothing AndAlso main.IsMdiContainer Then w.MdiParent = main
            AddHandler w.Activated, Sub() Activate(w)
            w.Show()
            Activate(w)
            Return w
        End Function

        ''' <summary>The window whose title is this name (Nothing when there is none).</summary>
        Default Public ReadOnly Property Item(ByVal name As String, Optional ByVal index As Integer = -1) As McWindow
            Get
                Return _items.FirstOrDefault(Function(w) w.Text = name)
            End Get
        End Property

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

        ''' <summary>Makes the window the active one: the view and every document controller are told.</summary>
        Public Sub Activate(ByVal window As McWindow)
            If _app.ActiveWindow Is window Then Return
            Dim old As IMcDocumentView = If(_app.ActiveWindow Is Nothing, Nothing, _app.ActiveWindow.DocumentView)
            _app.ActiveWindow = window
            If old IsNot Nothing Then old.OnDeactivate(old, window.DocumentView)
            If window.DocumentView IsNot Nothing Then window.DocumentView.OnActivate(old, window.DocumentView)
            For Each c As IMcDocumentController In _app.Controllers.Items
                Dim handled As Boolean = False
                c.OnActivate(window, handled)
                If handled Then Exit For
            Next
        End Sub
    End Class
End Namespace
