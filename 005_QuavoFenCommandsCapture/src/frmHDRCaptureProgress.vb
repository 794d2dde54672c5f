' A dialog with a cancel button that remembers where it was placed on screen. On load it restores
' its position from the LiveHDRUserInterface settings, and on close it writes the position back.
' However the window is closed, the button's Click event is raised once, which the m_bCancelDone
' flag tracks.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Capture

Public Class frmHDRCaptureProgress
    ''' <summary>
    ''' True once Click has been raised, so OnClosed does not raise it a second time.
    ''' </summary>
    Dim m_bCancelDone As Boolean = False

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub OnClosed(e As System.EventArgs)
        CType(McApplication.ThisApplication.Settings("LiveHDRUserInterface", "LiveHDRSetPreviewImageLocation"), IMcSettings).Set("Location", Me.Location)

        ' Detached first so that PerformClick below only runs other Click handlers and does not
        ' call Close again.
        RemoveHandler btnCancel.Click, AddressOf btnCancel_Click

        If m_bCancelDone = False Then
            btnCancel.PerformClick()
            m_bCancelDone = True
        End If

        MyBase.OnClosed(e)
    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        m_bCancelDone = False

        AddHandler btnCancel.Click, AddressOf btnCancel_Click
        MyBase.OnLoad(e)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs)
        m_bCancelDone = True
        Me.Close()
    End Sub

    Private Sub frmMSetPreviewImage_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim oldLocation

        oldLocation = CType(McApplication.ThisApplication.Settings("LiveHDRUserInterface", "LiveHDRSetPreviewImageLocation"), IMcSettings).Get("Location", Nothing)

        ' Manual start position is needed, or the form's default placement would override the
        ' Location set below.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual

        If (oldLocation Is Nothing) Then
            Dim x, y As Integer

            If (Not Owner Is Nothing) Then
                ' The / operator yields a Double, and assigning it to an Integer rounds to even:
                ' 800 minus 301 gives 249.5, which becomes 250.
                x = Owner.Location.X + (Owner.Width - Me.Width) / 2
                y = Owner.Location.Y + (Owner.Height - Me.Height) / 2
            Else
                x = McApplication.ThisApplication.MainForm.Location.X + (McApplication.ThisApplication.MainForm.Width - Me.Width) / 2
                y = McApplication.ThisApplication.MainForm.Location.Y + (McApplication.ThisApplication.MainForm.Height - Me.Height) / 2

            End If
            Me.Location = New System.Drawing.Point(x, y)
        Else
            ' oldLocation is untyped, so it is converted to a Point at run time.
            Me.Location = oldLocation
        End If


    End Sub

    Private Sub frmSetPreviewImage_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
