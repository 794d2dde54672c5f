' A trigger-wait window that reopens where it was last left and, on cancel, runs the application's
' capture-cancel command. Its location is saved each time visibility changes, which covers both
' showing and hiding.
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Application

Public Class frmInputTrigger

    Private Sub frmInputTrigger_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


        Dim oldLocation
     
        oldLocation = CType(McApplication.ThisApplication.Settings("CaptureCommands", "TriggerPrompt"), IMcSettings).Get("Location", Nothing)

        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual

        If (oldLocation Is Nothing) Then
            Dim x, y As Integer
            ' With no saved location the form is centered on Owner, so it must be shown with an
            ' owner.
            x = Me.Owner.Location.X + (Owner.Width - Me.Width) / 2
            y = Me.Owner.Location.Y + (Owner.Height - Me.Height) / 2

            Me.Location = New System.Drawing.Point(x, y)
        Else
            Me.Location = oldLocation
        End If

    End Sub

    Private Sub frmInputTrigger_VisibleChanged(sender As Object, e As System.EventArgs) Handles MyBase.VisibleChanged

        CType(McApplication.ThisApplication.Settings("CaptureCommands", "TriggerPrompt"), IMcSettings).Set("Location", Me.Location())

    End Sub


    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Dim cancelCmd As CancelAcquire

        ' The command is looked up by name in the application's command list and instantiated,
        ' then its device is set and it is executed.
        cancelCmd = McApplication.ThisApplication.Commands.Item("Capture.CancelAcquire").Instantiate()

        cancelCmd.CaptureDevice = -1

        cancelCmd.Execute()

    End Sub
End Class
