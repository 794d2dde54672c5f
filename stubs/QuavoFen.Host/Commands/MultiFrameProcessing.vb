' Stand-in for the host's multi-frame processing: runs a step on every frame of a window's image in turn
' and collects the frame's data into the data collector.
Namespace QuavoFen.Commands
    Public NotInheritable Class MultiFrameProcessing
        ''' <summary>Makes each frame active, runs the step on it (the step returns False to stop) and collects the frame's data; the active frame is restored.</summary>
        Public Shared Sub CollectDataFromAllFrames(ByVal stepOnFrame As Func(Of Long, SimpleScript, Boolean), ByVal window As Object, ByVal showProgress As Boolean)
            Dim image As QuavoFen.IQL.Engine.McImage = TryCast(window, QuavoFen.IQL.Application.McWindow)?.Image
            If image Is Nothing Then Return
            Dim active As Integer = image.ActiveFrameIndex
            Dim script As New SimpleScript()
            Try
                For i As Integer = 0 To image.FrameCount - 1
                    image.ActiveFrameIndex = i
                    If Not stepOnFrame(i, script) Then Exit For
                    QuavoFen.IQL.Application.McApplication.ThisApplication.DataCollector.Collect(image)
                Next
            Finally
                image.ActiveFrameIndex = active
            End Try
        End Sub
    End Class
End Namespace
