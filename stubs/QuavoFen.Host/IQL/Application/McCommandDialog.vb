' Stand-in for the host's modeless command dialog (a tool window such as the advanced sequence
' toolbar): it shows its page without blocking (handing the application to it), can be hidden and shown
' again, and hands out its page (Pages(0).Control).
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McCommandDialog
        Inherits McCommandModalDialog

        Private _window As Form

        Public Sub New(ByVal app As McApplication, ByVal pageType As Type, ByVal title As String)
            MyBase.New(app, pageType, title)
        End Sub

        ''' <summary>Shows the dialog's window (made on first use) without waiting for it.</summary>
        Public Shadows Sub Show()
            If _window Is Nothing OrElse _window.IsDisposed Then
                _window = New Form With {.Text = Title, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .FormBorderStyle = FormBorderStyle.SizableToolWindow, .ShowInTaskbar = False}
                _window.Controls.Add(CType(Control, Control))
                ' The host hands the application to the page it places (its colours, panels).
                If TypeOf Control Is QuavoFen.Controls.Common.Vb.McUserControl Then CType(Control, QuavoFen.Controls.Common.Vb.McUserControl).Application = Application
                AddHandler _window.FormClosing, Sub(s, e)
                                                    e.Cancel = True
                                                    _window.Hide()
                                                End Sub
                ' Closing only hides it: it goes with the application (left behind, its controls, the sequence toolbar's Options drop-down among them, were
                ' finalized after the display was gone, a fatal error at File > Exit).
                AddHandler Application.Shutdown, Sub() _window.Dispose()
            End If
            _window.Show()
        End Sub

        Public Sub Hide()
            If _window IsNot Nothing Then _window.Hide()
        End Sub

        Public ReadOnly Property Visible As Boolean
            Get
                Return _window IsNot Nothing AndAlso _window.Visible
            End Get
        End Property

        Public ReadOnly Property CanFocus As Boolean
            Get
                Return _window IsNot Nothing AndAlso _window.CanFocus
            End Get
        End Property

        ''' <summary>The dialog's pages: its one page.</summary>
        Public ReadOnly Property Pages(ByVal index As Integer) As IMcCommandPage
            Get
                Return Me
            End Get
        End Property
    End Class
End Namespace
