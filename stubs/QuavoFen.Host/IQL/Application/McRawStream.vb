' Stand-in for the host's raw stream file (.ipraw) that capture streams write to disk.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Application
    ''' <summary>The capture's raw stream file: a header (width, height, frames) and 24-bit pixels of each frame.</summary>
    Public NotInheritable Class McRawStream
        Public Shared Sub Write(ByVal fileName As String, ByVal frames As IList(Of Bitmap))
            Using w As New System.IO.BinaryWriter(System.IO.File.Create(fileName))
                w.Write("IPRAW".ToCharArray())
                w.Write(frames(0).Width)
                w.Write(frames(0).Height)
                w.Write(frames.Count)
                For Each f As Bitmap In frames
                    For y As Integer = 0 To f.Height - 1
                        For x As Integer = 0 To f.Width - 1
                            Dim c As Color = f.GetPixel(x, y)
                            w.Write(c.B)
                            w.Write(c.G)
                            w.Write(c.R)
                        Next
                    Next
                Next
            End Using
        End Sub

        Public Shared Function Read(ByVal fileName As String) As McImage
            Using r As New System.IO.BinaryReader(System.IO.File.OpenRead(fileName))
                If New String(r.ReadChars(5)) <> "IPRAW" Then Throw New System.IO.InvalidDataException(fileName & " is not a raw stream file")
                Dim w As Integer = r.ReadInt32(), h As Integer = r.ReadInt32(), n As Integer = r.ReadInt32()
                Dim image As McImage = Nothing
                For i As Integer = 0 To n - 1
                    Dim bmp As New Bitmap(w, h)
                    For y As Integer = 0 To h - 1
                        For x As Integer = 0 To w - 1
                            Dim b As Byte = r.ReadByte(), g As Byte = r.ReadByte(), rr As Byte = r.ReadByte()
                            bmp.SetPixel(x, y, Color.FromArgb(rr, g, b))
                        Next
                    Next
                    If image Is Nothing Then image = New McImage("", bmp) Else image.Bitmaps.Add(bmp)
                Next
                Return image
            End Using
        End Function
    End Class
End Namespace
