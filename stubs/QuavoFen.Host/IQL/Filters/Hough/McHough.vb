' Stand-in for the engine's Hough transform of an image (its bright pixels vote for lines).
Namespace QuavoFen.IQL.Filters.Hough
    Public Class McHough
        Private ReadOnly _image As QuavoFen.IQL.Engine.McImage

        Public Sub New(ByVal image As QuavoFen.IQL.Engine.McImage)
            _image = image
        End Sub

        ''' <summary>The line transform over a number of angles (0-180 degrees): an image of votes, angle across and distance down.</summary>
        Public Function LineTransform(Optional ByVal angles As Integer = 180, Optional ByVal a As Object = Nothing, Optional ByVal b As Object = Nothing, Optional ByVal flags As Object = Nothing) As McHoughData
            Return New McHoughData(_image, Math.Max(1, angles))
        End Function
    End Class
End Namespace
