' Stand-in for the host's Extract Frames command: a new image of the chosen frames of the document's image.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class ExtractFrames
        Inherits FramesCommand

        ''' <summary>parameters: {document, frames, ...}, or from a ribbon item {frames, ...} of the command's document.</summary>
        Public Overrides Sub Execute(ByVal parameters As Object)
            Dim p As Object() = CType(parameters, Object())
            Dim img As McImage = DocumentImage(p(0))
            If img Is Nothing AndAlso TypeOf p(0) Is IEnumerable Then p = {InputImage(), p(0)} : img = InputImage()
            Dim frames As List(Of McFrame) = FramesOf(img, p(1))
            If img Is Nothing OrElse frames.Count = 0 Then Return
            Output = New McImage(img.Name & " (extracted)", frames.Select(Function(f) New System.Drawing.Bitmap(f.ParentImage.Bitmaps(f.FrameIndex))).ToArray())
            Show(Output)
        End Sub
        ''' <summary>The best-focus options of an extraction (kept; the stand-in extracts the frames as they are).</summary>
        Public Property BestFocusPlane As Boolean
        Public Property NormalizeIllumination As Boolean
        Public Property BottomUp As Boolean
        Public Property Prefilter As Object = QuavoFen.IQL.Align.mcefPreFilterType.mcefPF_NONE
        Public Property VarianceThreshold As Double
    End Class
End Namespace
