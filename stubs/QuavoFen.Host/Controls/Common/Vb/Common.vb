' Stand-in for the host's QuavoFen.Controls.Common.Vb.Common: time formatting, bitmap resizing, the file dialog of
' commands, thumbnails, tooltip images and the image of a window.
Imports System.Drawing
Imports System.Windows.Forms
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Controls.Common.Vb
    Public Module Common
        Public Function FormatTime(ByVal time As DateTime) As String
            ' In the time format that the user chose for the date/time stamp.
            Return time.ToString(CStr(QuavoFen.IQL.Application.McApplication.ThisApplication.Settings("Capture", "ActiveOverlay").Get("DateTimeStamp_DateTimeTextFormat", "yyyy-MM-dd HH:mm:ss.fff")))
        End Function

        ''' <summary>A thumbnail (at most 64 pixels a side) of a frame of the image (-1: the active frame).</summary>
        Public Function GetImageThumbnail(ByVal image As McImage, Optional ByVal frame As Integer = -1, Optional ByVal keepRatio As Boolean = True) As Image
            If image Is Nothing Then Return Nothing
            Dim f As Integer = If(frame < 0, image.ActiveFrameIndex, frame)
            Dim s As Double = 64.0 / Math.Max(image.Width, image.Height)
            Using b As Bitmap = image.ToBitmap(f)
                Return New Bitmap(b, Math.Max(1, CInt(image.Width * s)), Math.Max(1, CInt(image.Height * s)))
            End Using
        End Function

        Public Function CreateTooltipImage(ByVal thumbnail As Image) As Image
            Return thumbnail
        End Function

        ''' <summary>The image that a window shows, or Nothing.</summary>
        Public Function GetImageFromWindow(ByVal window As QuavoFen.IQL.Application.Interop.McWindow) As McImage
            If window Is Nothing Then Return Nothing
            Return TryCast(window.Document?.Data, McImage)
        End Function

        Public Function ResizeBitmap(ByVal bmp As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
            Return New Bitmap(bmp, width, height)
        End Function

        ''' <summary>
        ''' Asks for a file to open (or save) and returns True with the chosen name and filter; False when cancelled.
        ''' </summary>
        Public Function GetFileName(ByRef fileName As String, ByVal extension As String, ByVal filter As String, ByRef filterIndex As Integer,
                                    ByVal initialDirectory As String, ByVal loadElseSave As Boolean, ByVal app As Object,
                                    Optional ByVal title As String = Nothing, Optional ByVal settingsKey As String = Nothing) As Boolean
            Using dlg As FileDialog = If(loadElseSave, CType(New OpenFileDialog With {.CheckFileExists = True}, FileDialog), New SaveFileDialog())
                dlg.FileName = fileName
                dlg.DefaultExt = extension
                dlg.Filter = filter
                dlg.FilterIndex = filterIndex
                dlg.InitialDirectory = initialDirectory
                dlg.Title = title
                If dlg.ShowDialog() <> DialogResult.OK Then Return False
                fileName = dlg.FileName
                filterIndex = dlg.FilterIndex
                Return True
            End Using
        End Function
        ''' <summary>Sets whether the user may customize the items of a control and of the controls under it.</summary>
        Public Sub SetCanCustomizeToTree(ByVal root As System.Windows.Forms.Control, ByVal canCustomize As Boolean)
            For Each c As System.Windows.Forms.Control In root.Controls
                Dim bar As DevComponents.DotNetBar.RibbonBar = TryCast(c, DevComponents.DotNetBar.RibbonBar)
                If bar IsNot Nothing Then
                    bar.CanCustomize = canCustomize
                    For Each i As DevComponents.DotNetBar.BaseItem In bar.Items
                        i.CanCustomize = canCustomize
                    Next
                End If
                SetCanCustomizeToTree(c, canCustomize)
            Next
        End Sub

        ''' <summary>The whole part of the log10 of the value's magnitude (0 for 0).</summary>
        Public Function GetAbsLog10(ByVal value As Double) As Integer
            If value = 0 Then Return 0
            Return CInt(Math.Floor(Math.Log10(Math.Abs(value))))
        End Function

        ''' <summary>The image scaled to width x height with the text drawn at its lower right (x, y shift it).</summary>
        Public Function CreateLabeledBitmap(ByVal image As Image, ByVal text As String, ByVal width As Integer, ByVal height As Integer, ByVal x As Integer, ByVal y As Integer) As Bitmap
            Dim bmp As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(bmp)
                If image IsNot Nothing Then g.DrawImage(image, 0, 0, width, height)
                If Not String.IsNullOrEmpty(text) Then
                    Using f As New Font(FontFamily.GenericSansSerif, Math.Max(6, height \ 3), FontStyle.Bold, GraphicsUnit.Pixel)
                        Dim sz As SizeF = g.MeasureString(text, f)
                        Dim pt As New PointF(width - sz.Width + x, height - sz.Height + y)
                        g.FillRectangle(Brushes.White, pt.X, pt.Y, sz.Width, sz.Height)
                        g.DrawString(text, f, Brushes.Black, pt)
                    End Using
                End If
            End Using
            Return bmp
        End Function

        ''' <summary>The corner of a bitmap where MergeBitmaps draws the second one.</summary>
        Public Enum eCornerPos
            TopLeft
            TopRight
            BottomLeft
            BottomRight
            mcrpNorthWest = TopLeft
            mcrpNorthEast = TopRight
            mcrpSouthWest = BottomLeft
            mcrpSouthEast = BottomRight
        End Enum

        ''' <summary>A copy of the first image with the second drawn over it, scaled to width x height, in a corner.</summary>
        Public Function MergeBitmaps(ByVal image As Image, ByVal overlay As Image, ByVal width As Integer, ByVal height As Integer, ByVal corner As eCornerPos) As Bitmap
            Dim bmp As New Bitmap(image)
            If overlay Is Nothing Then Return bmp
            Dim x As Integer = If(corner = eCornerPos.TopRight OrElse corner = eCornerPos.BottomRight, bmp.Width - width, 0)
            Dim y As Integer = If(corner = eCornerPos.BottomLeft OrElse corner = eCornerPos.BottomRight, bmp.Height - height, 0)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.DrawImage(overlay, x, y, width, height)
            End Using
            Return bmp
        End Function
    End Module
End Namespace
