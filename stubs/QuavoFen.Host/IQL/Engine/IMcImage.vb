' Stand-in for the host engine's image interface.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcImage
        Property ActiveFrameIndex As Integer
        ReadOnly Property Properties As McProperties
        Property Name As String
        Property DisplayName As String
        ReadOnly Property Description As String
        Property UseActiveFrameRange As Boolean
        Property ActiveFrameRange As Object
        Sub Close()
    End Interface
End Namespace
