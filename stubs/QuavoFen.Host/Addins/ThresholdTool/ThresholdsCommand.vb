' Stand-in for the ThresholdTool add-in's command that sets the segmentation classes of an image
' (its ranges and colours), which the tool then holds for that image.
Namespace QuavoFen.Addins.ThresholdTool
    Public Class ThresholdsCommand
        Inherits QuavoFen.IQL.Application.McCommandExtended

        Public ReadOnly Property Input As New QuavoFen.IQL.Application.McCommandInputArgument(Me)
        Public Property Interpretation As eInterpretation
        Public Property Classes As List(Of SegmentationClass)

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            MyBase.OnExecuted(commandSource, e)
            Dim im As QuavoFen.IQL.Engine.McImage = TryCast(Input.Value, QuavoFen.IQL.Engine.McImage)
            If im Is Nothing OrElse Classes Is Nothing Then Return
            McThresholdTool.Instance.SetClasses(im, Classes)
        End Sub

        ''' <summary>Records a command that sets the image's present classes (when a script is being recorded).</summary>
        Public Shared Sub RecordThresholds(ByVal image As QuavoFen.IQL.Engine.McImage)
            Dim d As SegmentationData = McThresholdTool.Instance.GetSegmentationData(image)
            If d Is Nothing Then Return
            Dim cmd As New ThresholdsCommand()
            cmd.Input.Value = image
            cmd.Classes = New List(Of SegmentationClass)(d.Classes)
            cmd.Record()
        End Sub
    End Class
End Namespace
