' Stand-in for the host engine's pixel type of an image.
Namespace QuavoFen.IQL.Engine
    Public Class McImageType
        Public Property Interpretation As mcInterpretation = mcInterpretation.mcMonochrome
    End Class
End Namespace
