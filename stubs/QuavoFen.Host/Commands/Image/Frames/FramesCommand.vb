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

        ''' <summary>Run by name or from a ribbon item: does the work with the item's CommandParameter.</summary>
        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Execute(If(commandSource Is Nothing, Nothing, commandSource.CommandParameter))
            MyBase.OnExecuted(commandSource, e)
        End Sub

        ''' <summary>The frame clipboard shared by Copy, Cut, Paste, Paste New and Clear Clipboard: copies of frames.</summary>
        Protected Shared ReadOnly Clipboard As New List(Of System.Drawing.Bitmap)

        ''' <summary>The image of the command's document (the application's active document when none is given).</summary>
        Protected Function InputImage() As McImage
            Dim app As McApplication = McApplication.ThisApplication
            Return DocumentImage(If(Input.Value, If(app Is Nothing, Nothing, app.ActiveDocument)))
        End Function

        ''' <summary>Removes frames from their images (an image keeps its last frame).</summary>
        Protected Shared Sub RemoveFromImages(ByVal frames As List(Of McFrame))
            For Each grp As IGrouping(Of McImage, McFrame) In frames.GroupBy(Function(f) f.ParentImage)
                For Each b As System.Drawing.Bitmap In grp.Select(Function(f) grp.Key.Bitmaps(f.FrameIndex)).ToList()
                    If grp.Key.Bitmaps.Count > 1 Then grp.Key.Bitmaps.Remove(b)
                Next
                grp.Key.ActiveFrameIndex = Math.Min(grp.Key.ActiveFrameIndex, grp.Key.Bitmaps.Count - 1)
                grp.Key.Modified = True
                grp.Key.OnPropertyChanged(CInt(mcImageProperties.cModifyFrame))
            Next
        End Sub
    End Class
End Namespace
