' Stand-in for the host's McContextBar: a borderless tool window at the cursor that shows the controls its view
' gives (IMcDocumentViewContextBar.Controls) for the moment; it closes when it loses focus unless KeepOpened.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McContextBar
        Private ReadOnly _application As McApplication
        Private ReadOnly _view As IMcDocumentViewContextBar
        Private _form As Form

        Public Sub New(ByVal application As McApplication, ByVal view As IMcDocumentViewContextBar)
            _application = application
            _view = view
        End Sub

        ''' <summary>While True, the bar stays open when it loses focus.</summary>
        Public Property KeepOpened As Boolean

        Public ReadOnly Property Visible As Boolean
            Get
                Return _form IsNot Nothing AndAlso _form.Visible
            End Get
        End Property

        ''' <summary>The controls shown now.</summary>
        Public ReadOnly Property Controls As Control()
            Get
                If _form Is Nothing Then Return New Control() {}
                Return _form.Controls(0).Controls.Cast(Of Control)().ToArray()
            End Get
        End Property

        ''' <summary>Opens the bar at the cursor with the view's controls; with none it stays closed.</summary>
        Public Sub Show()
            Close(False)
            Dim ctls As Control() = If(_view Is Nothing, Nothing, _view.Controls)
            If ctls Is Nothing OrElse ctls.Length = 0 Then Return
            Dim flow As New FlowLayoutPanel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False}
            flow.Controls.AddRange(ctls)
            _form = New Form With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual,
                .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Location = Cursor.Position, .TopMost = True}
            _form.Controls.Add(flow)
            AddHandler _form.Deactivate, Sub(s, e) If Not KeepOpened Then Close(False)
            If _application IsNot Nothing AndAlso _application.MainForm IsNot Nothing Then _form.Owner = _application.MainForm
            _form.Show()
        End Sub

        ''' <summary>Closes the bar (its controls are disposed with it).</summary>
        Public Sub Close(Optional ByVal dispose As Boolean = False)
            If _form Is Nothing Then Return
            Dim f As Form = _form
            _form = Nothing
            f.Close()
            f.Dispose()
        End Sub
    End Class
End Namespace
