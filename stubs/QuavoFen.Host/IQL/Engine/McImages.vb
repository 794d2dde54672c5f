' Stand-in for the engine's open images: opening files through the shared file stream.
Namespace QuavoFen.IQL.Engine

    Public Class McImages
        Inherits List(Of McImage)

        ''' <summary>The shared file stream: its format and attributes apply to the next Open.</summary>
        Public ReadOnly Property File As New IO.McStream()

        ''' <summary>Opens an image file into a new image of the list.</summary>
        Public Function Open(ByVal fileName As String, Optional ByVal flags As mcImageCreateFlags = mcImageCreateFlags.mc_ImageCreate_Standard) As McImage
            Dim img As McImage = File.Read(fileName)
            Add(img)
            Return img
        End Function
    End Class

End Namespace
