' Stand-in for the engine's pixel memory of an image: every frame's pixels are held (none discarded).
Namespace QuavoFen.IQL.Engine
    Public Class McPixelBuffer
        Implements IMcPixelBuffer

        Private ReadOnly _image As McImage

        Public Sub New(ByVal image As McImage)
            _image = image
        End Sub

        Public Function GetBufferStatus(ByVal frame As Integer) As mcPixelBufferStatusFlags Implements IMcPixelBuffer.GetBufferStatus
            Return mcPixelBufferStatusFlags.mcPixelBufferStatusPresent
        End Function
    End Class
End Namespace
