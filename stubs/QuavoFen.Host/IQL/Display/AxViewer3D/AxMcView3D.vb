' Stand-in for the 3D display's AxMcView3D control: shows the source image's active frame range
' as a maximum projection (the plain stand-in of a volume), over the background colour.
Imports System.Drawing
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Display.AxViewer3D
    Public Class AxMcView3D
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Property AutoSpin As Boolean
        Public Property BackgroundColor As Color = Color.Black
        Public Property OrthogonalMode As Boolean
        Public Property DrawAxes As Boolean
        Public Property VolumeComposition As QuavoFen.IQL.Display.Viewer3D.mcView3DCompTypes
        Public Property AutoSubsampling As Boolean
        Public Property VoxelSizeX As Double = 1
        Public Property VoxelSizeY As Double = 1
        Public Property VoxelSizeZ As Double = 1
        Public Property SourceImage As QuavoFen.IQL.Engine.McImage
        Public Property OcxState As AxHost.State

        ''' <summary>
        ''' This stub returns the control itself, whereas an AxHost wrapper's GetOcx returns the
        ''' ActiveX control object it hosts.
        ''' </summary>
        Public Function GetOcx() As Object
            Return Me
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackgroundColor)
            If SourceImage Is Nothing OrElse SourceImage.FrameCount = 0 Then Return
            Dim frames As IEnumerable(Of Integer) = Enumerable.Range(0, SourceImage.FrameCount)
            If TypeOf SourceImage.ActiveFrameRange Is Object() Then frames = CType(SourceImage.ActiveFrameRange, Object()).Select(Function(f) If(TypeOf f Is QuavoFen.IQL.Engine.McFrame, CType(f, QuavoFen.IQL.Engine.McFrame).FrameIndex, CInt(f)))
            Dim first As Bitmap = SourceImage.Bitmaps(0)
            Using b As New Bitmap(first.Width, first.Height)
                For y As Integer = 0 To b.Height - 1
                    For x As Integer = 0 To b.Width - 1
                        Dim m As Integer = 0
                        For Each f As Integer In frames
                            Dim c As Color = SourceImage.Bitmaps(Math.Min(f, SourceImage.FrameCount - 1)).GetPixel(x, y)
                            m = Math.Max(m, Math.Max(c.R, Math.Max(c.G, c.B)))
                        Next
                        b.SetPixel(x, y, Color.FromArgb(m, m, m))
                    Next
                Next
                e.Graphics.DrawImage(b, 0, 0, Width, Height)
            End Using
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
