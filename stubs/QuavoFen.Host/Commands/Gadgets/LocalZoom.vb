' Stand-in for the host's local zoom gadget command ("Application.Gadgets.LocalZoom"): checked, it
' shows the "LocalZoom" panel (the active image magnified); unchecked, it closes it.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Gadgets
    Public Class LocalZoom
        Inherits McCommand

        Public Const PanelName As String = "LocalZoom"

        ''' <summary>A new command starts checked when the local zoom is on.</summary>
        Public Sub New()
            Dim app As McApplication = McApplication.ThisApplication
            Checked = app IsNot Nothing AndAlso app.Panels.Control(PanelName) IsNot Nothing
        End Sub

        Public Sub Run()
            Execute()
        End Sub

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim app As McApplication = McApplication.ThisApplication
            If CheckState = mcCheckState.mcChecked Then
                If app.Panels.Control(PanelName) Is Nothing Then
                    Dim view As New System.Windows.Forms.PictureBox With {.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom}
                    If app.ActiveImage IsNot Nothing Then view.Image = app.ActiveImage.Bitmaps(0)
                    app.Panels.Add(view, PanelName, "Local Zoom")
                End If
            Else
                app.Panels.Remove(PanelName)
            End If
            If app.Commands.Exists("Application.Gadgets.LocalZoom") Then app.Commands("Application.Gadgets.LocalZoom").Checked = Checked
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
