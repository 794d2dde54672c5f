' Stand-in for the host's QuavoFen.Commands.Image.TintRemove: removes an image's tint (and the dye's properties).
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Microscopy.Info

Namespace QuavoFen.Commands.Image
    Public Class TintRemove
        Inherits OneInputCommand(Of Object)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        <CommandParameter()> Public Property RemoveProperties As Boolean

        Public Overloads Sub Run(ByVal image As Object)
            OnRunning()
            Input.Value = image
            Run()
        End Sub

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim im As QuavoFen.IQL.Engine.McImage = Common.GetImage(Input.Value)
            If im Is Nothing Then Return
            Dim d As New McDye()
            d.RemoveTint(im)
            If RemoveProperties Then d.RemoveProperties(im)
        End Sub
    End Class
End Namespace
