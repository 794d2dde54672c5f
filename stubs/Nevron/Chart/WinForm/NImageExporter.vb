' Stand-in for Nevron.Chart.WinForm.NImageExporter: renders a chart control to a bitmap or the clipboard.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart.WinForm
    Public Class NImageExporter
        Private ReadOnly _control As NChartControl

        Public Sub New(ByVal control As NChartControl)
            _control = control
        End Sub

        Public Sub RenderToBitmap(ByVal bitmap As Bitmap, ByVal transparent As Boolean)
            Using g As Graphics = Graphics.FromImage(bitmap)
                _control.Render(g, New Rectangle(0, 0, bitmap.Width, bitmap.Height))
            End Using
        End Sub

        Public Sub CopyToClipboard(ByVal format As NImageFormat)
            ' The clipboard keeps the bitmap it is handed (Mono reads it when pasted), so it is not disposed here.
            Dim bmp As New Bitmap(Math.Max(1, _control.Width), Math.Max(1, _control.Height))
            RenderToBitmap(bmp, False)
            System.Windows.Forms.Clipboard.SetImage(bmp)
        End Sub
    End Class
End Namespace
