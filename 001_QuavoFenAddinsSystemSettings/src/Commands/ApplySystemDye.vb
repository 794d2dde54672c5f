' Applies the active dye from a named camera's lens calibrations to an image by building and
' running an ApplyDye command on the spot. OnPreviewExecuted settles the image input first and
' cancels when no image can be resolved, so OnExecuted can assume a usable input.
Imports QuavoFen.IQL.Application

Namespace Commands

Public Class ApplySystemDye
    Inherits QuavoFen.Commands.OneInputCommand(Of Object)
    Public Sub New()
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub
#Region "Options"
    <CommandParameter()> <System.ComponentModel.DefaultValue("")> _
    Public Property CameraName As String = ""
#End Region
    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnPreviewExecuted(commandSource, e)
        ' When Commands.Exists(Me) is true, any preset input is replaced by the application's
        ' currently selected image.
        If Me.Application.Commands.Exists(Me) Then Input.Value = Me.Application.SelectedData.Image
        If QuavoFen.Commands.Image.Common.GetImage(Input.Value) Is Nothing Then e.Cancel = True : Exit Sub
    End Sub
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        Dim com As New ApplyDye
        com.IsRecordable = False
        com.Input.Value = LensCals(CameraName).ActiveCameraDye
        com.Input2.Value = Input.Value
        com.CameraName = CameraName
        com.Execute()
        com = Nothing
    End Sub
End Class

End Namespace
