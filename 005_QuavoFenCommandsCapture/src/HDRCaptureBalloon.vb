' A topmost confirmation prompt that sizes itself to its message, takes the main window's back
' color and reports the user's choice through DialogResult.
Imports System.ComponentModel
Imports QuavoFen.IQL.Application

Public Class HDRCaptureBalloon

    ' Constructor
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.TopMost = True
        Me.DialogResult = System.Windows.Forms.DialogResult.None

    End Sub

    Private Sub HDRCaptureBalloon_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = McApplication.ThisApplication.MainForm.BackColor

        ' Grows the form by the label height minus 30, so a 50-pixel label adds 20 pixels; the
        ' buttons are then placed 10 pixels above the new bottom edge.
        Me.Height = Me.Height + lblPrompt.Size.Height - 30

        btnOk.Top = Me.Height - btnOk.Height - 10
        btnCancel.Top = Me.Height - btnCancel.Height - 10

        Me.Activate()

    End Sub

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Me.Close()
        ' Set after Close, since Close raises FormClosing, which sets Cancel and would otherwise
        ' overwrite OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    Private Sub HDRCaptureBalloon_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
