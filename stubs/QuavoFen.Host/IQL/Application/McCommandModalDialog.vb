' Stand-in for the host's modal command dialog: a form showing one page control; the page's
' DMcCommandDialogEvents are called as it is made, shown and closed; Tag carries values in and out.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McCommandModalDialog
        Implements IMcCommandDialog, IMcCommandPage

        Private ReadOnly _app As McApplication
        Private ReadOnly _pageType As Type
        Private _form As Form
        Private _page As Control

        Public Sub New(ByVal app As McApplication, ByVal pageType As Type, ByVal title As String)
            _app = app
            _pageType = pageType
            Me.Title = title
        End Sub

        Public ReadOnly Property Title As String
        Public Property Tag As Object Implements IMcCommandDialog.Tag

        ''' <summary>The open form (Nothing when the dialog is not shown).</summary>
        Public ReadOnly Property Form As Form
            Get
                Return _form
            End Get
        End Property

        Public ReadOnly Property Application As McApplication Implements IMcCommandDialog.Application
            Get
                Return _app
            End Get
        End Property

        Public ReadOnly Property ActivePage As IMcCommandPage Implements IMcCommandDialog.ActivePage
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Control As Object Implements IMcCommandPage.Control
            Get
                If _page Is Nothing Then _page = CType(Activator.CreateInstance(_pageType), Control)
                Return _page
            End Get
        End Property

        Private ReadOnly Property Events As DMcCommandDialogEvents
            Get
                Return TryCast(Control, DMcCommandDialogEvents)
            End Get
        End Property

        ''' <summary>Shows the dialog modally; returns when the page or the user closes it.</summary>
        Public Sub Show(Optional ByVal mode As Integer = 0, Optional ByVal owner As Object = Nothing)
            _page = Nothing
            Dim page As Control = CType(Control, Control)
            _form = New Form With {.Text = Title, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .StartPosition = FormStartPosition.CenterParent,
                                   .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False, .MaximizeBox = False}
            _form.Controls.Add(page)
            If Events IsNot Nothing Then Events.Initialize(Me, Me)
            If Events IsNot Nothing Then Events.Showing(Me, Me)
            AddHandler _form.FormClosing, Sub(s, e)
                                              Dim cancel As Boolean = False
                                              If Events IsNot Nothing Then Events.Closing(Me, Me, cancel)
                                              e.Cancel = cancel
                                          End Sub
            _form.ShowDialog(TryCast(owner, IWin32Window))
            If Events IsNot Nothing Then Events.Terminate(Me, Me)
            _form.Dispose()
            _form = Nothing
        End Sub

        Public Sub Close() Implements IMcCommandDialog.Close
            If _form IsNot Nothing Then _form.Close()
        End Sub
    End Class
End Namespace
