' Stand-in for the host's Average Frames command: a new one-frame image, the average of the chosen frames.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class AverageFrames
        Inherits FramesCommand

        ''' <summary>parameters: {document, frames, ...}.</summary>
        Public Overrides Sub Execute(ByVal parameters As Object)
            Dim p As Object() = CType(parameters, Object())
            Dim img As McImage = DocumentImage(p(0))
            Dim frames As List(Of McFrame) = FramesOf(img, p(1))
            If img Is Nothing OrElse frames.Count = 0 Then Return
            Output = New QuavoFen.IQL.Operations.McOperations().AvgFrames(frames.ToArray())
            Show(Output)
        End Sub
    End Class
End Namespace
