' Stand-in for the host's colour-composite commands ("Adjust.ColorComposite.*") that part 006's
' composite panel and its colour, offset and binning editors run: they work on the panel's composite
' document (late bound, as it is the part's own class) through its own members.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.ColorComposite
    Public Class ColorCompositeCommand
        Inherits McCommand

        ''' <summary>Which command this is: the last part of its name.</summary>
        Public Property Action As String = ""

        Public Overrides Function Instantiate() As McCommand
            Return New ColorCompositeCommand With {.Name = Name, .Action = Action}
        End Function

        ''' <summary>
        ''' The ribbon item's CommandParameter: the document (AddAll, DeleteAll), the document and an
        ''' image's name (Add, Delete), Input, Dimension and Result (Apply: 0 an image, 1 a set), or
        ''' the document (Input), its image (Input2) and the new values (SetColor, SetOffset,
        ''' SetBinning, ResetOffset, ResetBinning; SetBackground: BGImage).
        ''' </summary>
        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim app As McApplication = McApplication.ThisApplication
            Dim p As Object = If(commandSource Is Nothing, Nothing, commandSource.CommandParameter)
            Select Case Action
                Case "AddAll"
                    p.AddImages(app.Images)
                Case "DeleteAll"
                    For Each image As Object In New ArrayList(CType(p.Images.Keys, ICollection))
                        p.Remove(image)
                    Next
                Case "Add", "Delete"
                    Dim image As QuavoFen.IQL.Engine.McImage = app.Images.FirstOrDefault(Function(i) i.Name = CStr(p(1)))
                    If Action = "Add" Then p(0).AddImage(image) Else p(0).Remove(image)
                Case "SetColor"
                    Dim color As Object = p("Input").ImageColor(p("Input2"))
                    color.Init(p("ChannelName"), p("Emission"), p("Color"))
                    p("Input").ImageColor(p("Input2")) = color
                Case "SetOffset"
                    Dim offset As Object = p("Input").ImageOffset(p("Input2"))
                    offset.X = p("X") : offset.Y = p("Y") : offset.Frame = p("Frame")
                    p("Input").ImageOffset(p("Input2")) = offset
                Case "SetBinning"
                    Dim binning As Object = p("Input").ImageBinning(p("Input2"))
                    binning.X = p("X") : binning.Y = p("Y")
                    p("Input").ImageBinning(p("Input2")) = binning
                Case "ResetOffset"
                    p("Input").ResetOffset(p("Input2"))
                Case "ResetBinning"
                    p("Input").ResetBinning(p("Input2"))
                Case "SetBackground"
                    p("Input").BackImage = p("BGImage")
                Case "Apply"
                    If CInt(p("Result")) = 0 Then
                        Dim image As QuavoFen.IQL.Engine.McImage = p("Input").CreateImage()
                        app.Images.Add(image)
                        image.Visible = True
                    Else
                        Dim imageSet As QuavoFen.IQL.Sets.McImageSet = p("Input").CreateImageSet(p("Dimension"))
                        If imageSet IsNot Nothing Then app.Engine.ImageSets.Add(imageSet)
                    End If
            End Select
            MyBase.OnExecuted(commandSource, e)
        End Sub
    End Class
End Namespace
