' Stand-in for the host's QuavoFen.Commands.Image.Tint: shows an image in the colour of a dye (and writes the dye's properties).
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Microscopy.Info

Namespace QuavoFen.Commands.Image
    Public Class Tint
        Inherits OneInputCommand(Of Object)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        <CommandParameter()> Public Property DyeName As String = ""
        <CommandParameter()> Public Property ApplyProperties As Boolean

        Public Overloads Sub Run(ByVal image As Object)
            OnRunning()
            Input.Value = image
            Run()
        End Sub

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim im As QuavoFen.IQL.Engine.McImage = Common.GetImage(Input.Value)
            Dim dye As McDye = Application.Dyes(DyeName)
            If im Is Nothing OrElse dye Is Nothing Then Return
            dye.ApplyTint(im)
            If ApplyProperties Then dye.ApplyProperties(im)
        End Sub
    End Class
End Namespace
