' Stand-in for the host's "Process.HDR" command: merges images of one scene taken at different
' exposures into one image. Each pixel is the average of the inputs weighted by how well exposed
' it is in each (mid-tones count most, black and saturated pixels least); Strength and Saturation
' stretch the result's contrast and colour.
Imports System.Drawing
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Operations
    Public Class HDRCommand
        Inherits QuavoFen.Commands.BaseCommand

        Public Sub New()
            Input = New McCommandInputArgument(Of Object)(Me)
            Output = New McCommandOutputArgument(Of McImage)(Me)
        End Sub

        Public Property Method As mceHDRMethod
        Public Property KeyValue As Double = 1.0
        Public Property FilterSize As Integer = 9
        Public Property Strength As Double = 10.0
        Public Property Saturation As Double = 1.0
        ''' <summary>The images (a list of McImage).</summary>
        Public Property Input As McCommandInputArgument(Of Object)
        Public Property Output As McCommandOutputArgument(Of McImage)

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim images As List(Of McImage) = CType(Input.Value, IEnumerable).Cast(Of McImage)().Where(Function(i) i IsNot Nothing).ToList()
            If images.Count = 0 Then
                Output.Value = Nothing
                Return
            End If
            Dim w As Integer = images.Min(Function(i) i.Width), h As Integer = images.Min(Function(i) i.Height)
            Dim result As New Bitmap(w, h)
            Dim gainContrast As Double = 1.0 + Strength / 100.0
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim sum(2) As Double, wsum As Double = 0
                    For Each img As McImage In images
                        Dim c As Color = img.Bitmaps(0).GetPixel(x, y)
                        Dim lum As Double = (CInt(c.R) + c.G + c.B) / 765.0
                        Dim weight As Double = Math.Max(0.01, 1.0 - Math.Abs(2.0 * lum - 1.0))
                        sum(0) += weight * c.R : sum(1) += weight * c.G : sum(2) += weight * c.B
                        wsum += weight
                    Next
                    Dim v(2) As Integer
                    Dim grey As Double = (sum(0) + sum(1) + sum(2)) / (3 * wsum)
                    For k As Integer = 0 To 2
                        Dim ch As Double = grey + (sum(k) / wsum - grey) * Saturation
                        v(k) = CInt(Math.Max(0, Math.Min(255, 128 + (ch - 128) * gainContrast * KeyValue)))
                    Next
                    result.SetPixel(x, y, Color.FromArgb(v(0), v(1), v(2)))
                Next
            Next
            Output.Value = New McImage("HDR " & images(0).Name, result)
        End Sub
    End Class
End Namespace
