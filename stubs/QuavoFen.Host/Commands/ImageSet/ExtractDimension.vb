' Stand-in for the host's "Adjust.ImageSet.ExtractDimension" command: a new image set of the
' selected positions of the input set's active dimension, at its current location along the
' others; the new set opens in a document window.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Sets

Namespace QuavoFen.Commands.ImageSet
    Public Class ExtractDimension
        Inherits McCommand

        Public ReadOnly Property Input As McCommandInputArgument(Of Object)

        Public Sub New()
            Input = New McCommandInputArgument(Of Object)(Me, True)
        End Sub
        ''' <summary>Whether the command shows its dialog (the stand-in has none).</summary>
        Public Property Visible As Boolean
        ''' <summary>The set made by the last run.</summary>
        Public Property Output As McImageSet

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim source As McImageSet = TryCast(Input.Value, McImageSet)
            If source Is Nothing Then Return
            Dim active As mcImageSetDimensions = source.ActiveDimension
            Dim positions As Object = Nothing
            source.ActiveRegion.Sections(active).GetLocations(positions)
            Dim result As New McImageSet With {.Name = source.Name & " " & active.ToString()}
            Dim loc As McImageSetLocations = source.GetCurrentLocation()
            Dim n As Integer = 0
            For Each p As Integer In CType(positions, Integer())
                loc(active).Location = p
                Dim s As McImageSetSource = source.GetSourceAtLocation(loc, mcImageSetLocationMatchTypes.mcImageSetMatchSingle)
                If s Is Nothing Then Continue For
                Dim pos(McImageSet.DimensionCount - 1) As Integer
                pos(active) = n
                result.AddSource(s.Image, pos)
                n += 1
            Next
            result.ActiveDimension = active
            Output = result
            Dim app As McApplication = McApplication.ThisApplication
            app.Engine.ImageSets.Add(result)
            Dim doc As IMcDocument = app.Controllers.CreateDocument(result)
            If doc IsNot Nothing Then app.Windows.Add(app.Controllers.CreateDocumentView(doc))
        End Sub
    End Class
End Namespace
