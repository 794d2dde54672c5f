' Stand-in for the host's base of the frame commands of an image document: the document (Input),
' and for sets the dimension and location the frames are taken along; Execute takes the
' command's parameters (an array) and does the work at once.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public MustInherit Class FramesCommand
        Inherits McCommand

        Public Sub New()
            Input = New McCommandInputArgument(Me)
        End Sub

        Public ReadOnly Property Input As McCommandInputArgument
        Public Property Location As Object
        Public Property Dimension As QuavoFen.IQL.Sets.mcImageSetDimensions
        ''' <summary>The image the command made (Nothing when it changed the document's image).</summary>
        Public Property Output As McImage

        ''' <summary>The image of the document given.</summary>
        Protected Function DocumentImage(ByVal document As Object) As McImage
            If TypeOf document Is McImage Then Return CType(document, McImage)
            Dim d As IMcDocument = TryCast(document, IMcDocument)
            Return If(d Is Nothing, Nothing, TryCast(d.Data, McImage))
        End Function

        ''' <summary>The frames of a list (frames or frame indices of the image).</summary>
        Protected Shared Function FramesOf(ByVal image As McImage, ByVal list As Object) As List(Of McFrame)
            Dim result As New List(Of McFrame)
            If TypeOf list Is IEnumerable Then
                For Each f As Object In CType(list, IEnumerable)
                    If TypeOf f Is McFrame Then
                        result.Add(CType(f, McFrame))
                    ElseIf IsNumeric(f) AndAlso image IsNot Nothing Then
                        result.Add(image.Frame(CInt(f)))
                    End If
                Next
            End If
            Return result
        End Function

        ''' <summary>Shows a new image in a window of its own.</summary>
        Protected Shared Sub Show(ByVal image As McImage)
            Dim app As McApplication = McApplication.ThisApplication
            If app Is Nothing OrElse image Is Nothing Then Return
            app.Images.Add(image)
            image.Visible = True
        End Sub

        Public Shadows MustOverride Sub Execute(ByVal parameters As Object)
    End Class
End Namespace
