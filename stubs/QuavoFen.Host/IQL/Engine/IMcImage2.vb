' Stand-in for the host engine's extended image interface: the state of the image's frames.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcImage2
        Inherits IMcImage
        Function ImageState(ByVal frame As Integer) As mcImageStateFlags
    End Interface
End Namespace
