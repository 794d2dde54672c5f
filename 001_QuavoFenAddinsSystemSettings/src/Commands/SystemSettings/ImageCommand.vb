' Before the command runs, this fills its image input. An McImage passed as the command source's
' parameter comes first. If there is none, a value already in Input is kept; failing that, the
' application's active image is used. Apply reads Input.Value in its Executed handler and then
' clears it, so each run starts this lookup afresh.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

Namespace Commands.SystemSettings
    ''' <summary>
    ''' Command which takes an image as input. If the InputValue is not set, ActiveImage is used.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ImageCommand
        Inherits QuavoFen.Commands.OneInputCommand(Of McImage)

        Private Sub ImageCommand_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.PreviewExecuted


            If TypeOf sender Is DevComponents.DotNetBar.ICommandSource AndAlso TypeOf DirectCast(sender, DevComponents.DotNetBar.ICommandSource).CommandParameter Is McImage Then
                Me.Input.Value = DirectCast(DirectCast(sender, DevComponents.DotNetBar.ICommandSource).CommandParameter, McImage)
            End If

            If (Me.Input.Value Is Nothing) Then

                Me.Input.Value = DirectCast(Me.Application, McEngineWrapper).ActiveImage
            End If

            If (Me.Input.Value Is Nothing) Then

                ' Cancelling here stops the Executed handlers from running, so they can count on a
                ' non-null image.
                e.Cancel = True
            End If

        End Sub

    End Class
End Namespace
