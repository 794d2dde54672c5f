' Stand-in for the host's context bar of a view: a small borderless window that opens at the mouse
' with the controls (ribbon bars) the view hands out through IMcDocumentViewContextBar.Controls.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McContextBar
        Private ReadOnly _view As IMcDocumentViewContextBar
        Private _form As Form

        Public Sub New(ByVal application As McApplication, ByVal view As IMcDocumentViewContextBar)
            _view = view
        End Sub

        ''' <summary>Whether the bar is open.</summary>
        Public ReadOnly Property Visible As Boolean
            Get
                Return _form IsNot Nothing AndAlso _form.Visible
            End Get
        End Property

        ''' <summary>Opens the bar at the mouse with the view's controls.</summary>
        Public Sub Show()
            If _form Is Nothing Then
                _form = New Form With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
            End If
            Dim panel As New FlowLayoutPanel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
            Dim controls As Control() = _view.Controls
            If controls IsNot Nothing Then
                For Each c As Control In controls
                    If c IsNot Nothing Then panel.Controls.Add(c)
                Next
            End If
            _form.Controls.Clear()
            _form.Controls.Add(panel)
            _form.Location = Cursor.Position
            _form.Show()
        End Sub

        ''' <summary>Closes the bar; with bDispose its window goes too.</summary>
        Public Sub Close(Optional ByVal bDispose As Boolean = False)
            If _form Is Nothing Then Return
            _form.Hide()
            If bDispose Then
                For Each p As Control In _form.Controls
                    p.Controls.Clear()
                Next
                _form.Dispose()
                _form = Nothing
            End If
        End Sub
    End Class
End Namespace
