' Stand-in for the host engine's image file stream: the format and compression a file is written
' with, which pixel types and compressions each format takes, and per-format attributes (JPEG quality);
' the "flf" format reads raw pixels as its flat-file descriptor (the "Descriptor" attribute) says.
Namespace QuavoFen.IQL.IO
    Public Class McStream
        Public Property Format As String = "tif"
        Public Property Compression As mcscCompression = mcscCompression.mcscCompressNone
        Public Property ReadWriteMode As mcfmFileMode = mcfmFileMode.mcfmRead
        Public Property FileName As String = ""
        Private ReadOnly _attributes As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Private Shared Function Key(ByVal format As String) As String
            Return If(format, "").TrimStart("*"c, "."c).ToLowerInvariant()
        End Function

        ''' <summary>Whether the format writes images of the type (8-bit only for JPEG and BMP).</summary>
        Public Function SupportsImageType(ByVal type As QuavoFen.IQL.Engine.McImageType) As Boolean
            If type Is Nothing Then Return True
            Select Case Key(Format)
                Case "tif", "tiff", "png" : Return type.IsValid
                Case "jpg", "jpeg", "bmp" : Return type.IsValid AndAlso type.BitsPerChannel = 8
            End Select
            Return False
        End Function

        ''' <summary>The format's own writer (JPEG has one with a quality attribute), else Nothing.</summary>
        Public ReadOnly Property SubClass As Object
            Get
                Return If(Key(Format) = "jpg" OrElse Key(Format) = "jpeg", Format, Nothing)
            End Get
        End Property

        ''' <summary>The writer attributes: JPEG takes CompressionQuality (0-100), "flf" its Descriptor file; other names or formats throw.</summary>
        Public ReadOnly Property Attributes As McStreamAttributes
            Get
                Return New McStreamAttributes(Me, _attributes)
            End Get
        End Property

        Friend Shared Function FormatKey(ByVal format As String) As String
            Return Key(format)
        End Function

        ''' <summary>The compressions the format writes: their names and values; returns their number.</summary>
        Public Function GetCompressionTypes(ByVal format As String, ByVal mode As mcfmFileMode, ByVal type As Object, ByRef names As Object, ByRef values As Object) As Integer
            Select Case Key(format)
                Case "tif", "tiff"
                    names = New String() {"None", "LZW"}
                    values = New mcscCompression() {mcscCompression.mcscCompressNone, mcscCompression.mcscCompressLZW}
                Case "jpg", "jpeg"
                    names = New String() {"JPEG"}
                    values = New mcscCompression() {mcscCompression.mcscCompressJPEG}
                Case "png", "bmp"
                    names = New String() {"None"}
                    values = New mcscCompression() {mcscCompression.mcscCompressNone}
                Case Else
                    names = Nothing
                    values = Nothing
                    Return 0
            End Select
            Return CType(values, Array).Length
        End Function

        Private Shared ReadOnly _extensions As String() = {"*.tif;*.tiff", "*.png", "*.bmp", "*.jpg;*.jpeg"}
        Private Shared ReadOnly _descriptions As String() = {"TIFF (*.tif)", "PNG (*.png)", "Bitmap (*.bmp)", "JPEG (*.jpg)"}

        ''' <summary>The file extensions and descriptions of the formats for the mode; returns their number.</summary>
        Public Function GetAllFileFormats(ByVal mode As mcfmFileMode, ByRef extensions As Object, ByRef descriptions As Object) As Integer
            extensions = _extensions.Clone()
            descriptions = _descriptions.Clone()
            ' The capture's raw stream files (.ipraw) are read, not written.
            If mode = mcfmFileMode.mcfmRead Then
                extensions = _extensions.Concat({"*.ipraw"}).ToArray()
                descriptions = _descriptions.Concat({"Raw stream (*.ipraw)"}).ToArray()
            End If
            Return CType(extensions, String()).Length
        End Function

        ''' <summary>Reads an image: as the raw descriptor says for "flf", a raw stream file (.ipraw), else as an image file.</summary>
        Public Function Read(ByVal fileName As String) As Engine.McImage
            Dim fmt As String = Format
            Format = "tif"
            If String.Equals(fmt, "flf", StringComparison.OrdinalIgnoreCase) Then Return ReadFlatFile(fileName, CStr(Attributes("Descriptor")))
            ' The stream is then on the file read: its format and its tags.
            Me.FileName = fileName
            Format = Key(System.IO.Path.GetExtension(fileName))
            _tags.Clear()
            If Format = "ipraw" Then
                Dim raw As Engine.McImage = QuavoFen.IQL.Application.McRawStream.Read(fileName)
                raw.Name = System.IO.Path.GetFileName(fileName)
                Return raw
            End If
            Return Engine.McImage.Open(fileName)
        End Function

        ''' <summary>
        ''' Reads raw pixels: "IFFCL_GRAY|IFFCL_RGB { bits: width: height: start_offset: datatype:
        ''' lsb_msb|msb_lsb line_offset: }" (line_offset is the bytes per line).
        ''' </summary>
        Private Shared Function ReadFlatFile(ByVal fileName As String, ByVal descriptorFile As String) As Engine.McImage
            Dim text As String = System.IO.File.ReadAllText(descriptorFile)
            Dim value As Func(Of String, String) = Function(key) System.Text.RegularExpressions.Regex.Match(text, key & ":\s*(\S+)").Groups(1).Value
            Dim rgb As Boolean = text.Contains("IFFCL_RGB")
            Dim bits As Integer = CInt(value("bits")), width As Integer = CInt(value("width")), height As Integer = CInt(value("height"))
            Dim start As Long = CLng(value("start_offset")), msbFirst As Boolean = value("datatype") = "msb_lsb"
            Dim bytesPerSample As Integer = Math.Max(1, (bits + 7) \ 8)
            Dim channels As Integer = If(rgb, 3, 1)
            Dim lineBytes As Integer = CInt(value("line_offset"))
            If lineBytes <= 0 Then lineBytes = width * channels * bytesPerSample
            Dim data As Byte() = System.IO.File.ReadAllBytes(fileName)
            Dim bmp As New Drawing.Bitmap(width, height)
            Dim maxValue As Double = Math.Pow(2, bits) - 1
            For y As Integer = 0 To height - 1
                For x As Integer = 0 To width - 1
                    Dim c(2) As Integer
                    For ch As Integer = 0 To channels - 1
                        Dim p As Long = start + CLng(y) * lineBytes + (CLng(x) * channels + ch) * bytesPerSample
                        Dim v As Long = 0
                        For b As Integer = 0 To bytesPerSample - 1
                            Dim byteValue As Long = If(p + b < data.Length, data(CInt(p + b)), 0)
                            v = If(msbFirst, (v << 8) Or byteValue, v Or (byteValue << (8 * b)))
                        Next
                        c(ch) = CInt(Math.Min(255, Math.Round(v * 255 / Math.Max(1, maxValue))))
                    Next
                    If Not rgb Then c(1) = c(0) : c(2) = c(0)
                    bmp.SetPixel(x, y, Drawing.Color.FromArgb(c(0), c(1), c(2)))
                Next
            Next
            Dim img As New Engine.McImage(System.IO.Path.GetFileName(fileName), bmp)
            img.FileName = fileName
            Return img
        End Function
        ''' <summary>The full path of the file the stream is on.</summary>
        Public Property FullPathName As String
            Get
                Return FileName
            End Get
            Set(ByVal value As String)
                FileName = value
            End Set
        End Property

        Public Property Flags As mcsfStreamFlags
        Private ReadOnly _tags As New Dictionary(Of mcctSTREAMTAGS, Object)

        ''' <summary>What the format is: a TIFF kind, which keeps tags (mcsfFormatCharacteristics.mcsfTags), or not.</summary>
        Public ReadOnly Property FormatCharacteristics As mcsfStreamFormatCharacteristics
            Get
                Return If(Key(Format) = "tif" OrElse Key(Format) = "tiff", mcsfStreamFormatCharacteristics.mcsfFormatCharacteristicUseAsTif Or CType(mcsfFormatCharacteristics.mcsfTags, mcsfStreamFormatCharacteristics), mcsfStreamFormatCharacteristics.mcsfFormatCharacteristicNone)
            End Get
        End Property

        ''' <summary>Whether the format loses data (JPEG).</summary>
        Public ReadOnly Property IsLossy As Boolean
            Get
                Return Key(Format) = "jpg" OrElse Key(Format) = "jpeg"
            End Get
        End Property

        ''' <summary>Adds a tag the file keeps (its value is set by TagValue).</summary>
        Public Sub AddTag(ByVal dataType As Object, ByVal tag As mcctSTREAMTAGS)
            If Not _tags.ContainsKey(tag) Then _tags(tag) = Nothing
        End Sub

        ''' <summary>A tag's value: kept in a TIFF file itself, else written beside the file as "&lt;file&gt;.tag&lt;id&gt;" and read from there.</summary>
        Public Property TagValue(ByVal tag As mcctSTREAMTAGS) As Object
            Get
                If _tags.ContainsKey(tag) AndAlso _tags(tag) IsNot Nothing Then Return _tags(tag)
                If IsTiffFile Then Return If(System.IO.File.Exists(FileName), ReadTiffTag(FileName, CInt(tag)), Nothing)
                Dim p As String = FileName & ".tag" & CInt(tag)
                If FileName <> "" AndAlso System.IO.File.Exists(p) Then Return System.IO.File.ReadAllText(p)
                Return Nothing
            End Get
            Set(ByVal value As Object)
                _tags(tag) = value
            End Set
        End Property

        ''' <summary>Opens the stream on a file for the mode.</summary>
        Public Sub Open(Optional ByVal fileName As String = Nothing, Optional ByVal mode As mcfmFileMode = mcfmFileMode.mcfmRead)
            If fileName Is Nothing Then fileName = Me.FileName
            Me.FileName = fileName
            ReadWriteMode = mode
            Dim ext As String = System.IO.Path.GetExtension(fileName)
            If ext <> "" Then Format = Key(ext)
        End Sub

        Public Sub Close()
        End Sub

        ''' <summary>Writes the image to the stream's file in its format, with the tags set.</summary>
        Public Sub Write(ByVal image As Engine.McImage)
            image.SaveAs(FileName)
            WriteTags()
        End Sub

        ''' <summary>Writes the tags set to the stream's (written) file: into a TIFF file, else beside it.</summary>
        Public Sub WriteTags()
            Dim tiffTags As New Dictionary(Of Integer, String)
            For Each t As KeyValuePair(Of mcctSTREAMTAGS, Object) In _tags
                If t.Value Is Nothing Then Continue For
                If IsTiffFile Then tiffTags(CInt(t.Key)) = CStr(t.Value) Else System.IO.File.WriteAllText(FileName & ".tag" & CInt(t.Key), CStr(t.Value))
            Next
            If tiffTags.Count > 0 Then WriteTiffTags(FileName, tiffTags)
        End Sub

        Private ReadOnly Property IsTiffFile As Boolean
            Get
                Dim ext As String = Key(System.IO.Path.GetExtension(FileName))
                Return ext = "tif" OrElse ext = "tiff"
            End Get
        End Property

        ''' <summary>A number of size bytes at a place of the data, in the file's byte order.</summary>
        Private Shared Function U(ByVal d As Byte(), ByVal at As Integer, ByVal size As Integer, ByVal le As Boolean) As Long
            Dim v As Long = 0
            For i As Integer = 0 To size - 1
                v = v Or (CLng(d(at + i)) << (8 * If(le, i, size - 1 - i)))
            Next
            Return v
        End Function

        Private Shared Function Bytes(ByVal v As Long, ByVal size As Integer, ByVal le As Boolean) As Byte()
            Dim b(size - 1) As Byte
            For i As Integer = 0 To size - 1
                b(i) = CByte((v >> (8 * If(le, i, size - 1 - i))) And &HFF)
            Next
            Return b
        End Function

        ''' <summary>The text of an ASCII tag of a TIFF file's first image directory (without its closing NUL), or Nothing.</summary>
        Private Shared Function ReadTiffTag(ByVal file As String, ByVal tag As Integer) As String
            Dim d As Byte() = System.IO.File.ReadAllBytes(file)
            If d.Length < 8 OrElse Not (d(0) = &H49 OrElse d(0) = &H4D) Then Return Nothing
            Dim le As Boolean = d(0) = &H49
            Dim ifd As Integer = CInt(U(d, 4, 4, le))
            For i As Integer = 0 To CInt(U(d, ifd, 2, le)) - 1
                Dim e As Integer = ifd + 2 + i * 12
                If U(d, e, 2, le) = tag AndAlso U(d, e + 2, 2, le) = 2 Then
                    Dim count As Integer = CInt(U(d, e + 4, 4, le))
                    Return System.Text.Encoding.UTF8.GetString(d, If(count <= 4, e + 8, CInt(U(d, e + 8, 4, le))), count).TrimEnd(ChrW(0))
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>Writes ASCII tags into a TIFF file: a new first image directory at the file's end holds the old entries and the tags (with their texts).</summary>
        Private Shared Sub WriteTiffTags(ByVal file As String, ByVal tags As Dictionary(Of Integer, String))
            Dim a As Byte() = System.IO.File.ReadAllBytes(file)
            Dim le As Boolean = a(0) = &H49
            Dim d As New List(Of Byte)(a)
            Dim ifd As Integer = CInt(U(a, 4, 4, le))
            Dim n As Integer = CInt(U(a, ifd, 2, le))
            Dim entries As New SortedDictionary(Of Integer, Byte())
            For i As Integer = 0 To n - 1
                Dim e As Integer = ifd + 2 + i * 12
                entries(CInt(U(a, e, 2, le))) = a.Skip(e).Take(12).ToArray()
            Next
            For Each t As KeyValuePair(Of Integer, String) In tags
                Dim text As Byte() = System.Text.Encoding.UTF8.GetBytes(t.Value.TrimEnd(ChrW(0)) & ChrW(0))
                Dim entry As New List(Of Byte)
                entry.AddRange(Bytes(t.Key, 2, le))
                entry.AddRange(Bytes(2, 2, le))
                entry.AddRange(Bytes(text.Length, 4, le))
                If text.Length <= 4 Then
                    entry.AddRange(text)
                    entry.AddRange(New Byte(3 - text.Length) {})
                Else
                    If d.Count Mod 2 = 1 Then d.Add(0)
                    entry.AddRange(Bytes(d.Count, 4, le))
                    d.AddRange(text)
                End If
                entries(t.Key) = entry.ToArray()
            Next
            If d.Count Mod 2 = 1 Then d.Add(0)
            Dim newIfd As Integer = d.Count
            d.AddRange(Bytes(entries.Count, 2, le))
            For Each e As Byte() In entries.Values
                d.AddRange(e)
            Next
            d.AddRange(Bytes(U(a, ifd + 2 + n * 12, 4, le), 4, le))
            Dim header As Byte() = Bytes(newIfd, 4, le)
            For i As Integer = 0 To 3
                d(4 + i) = header(i)
            Next
            System.IO.File.WriteAllBytes(file, d.ToArray())
        End Sub

        ''' <summary>The formats that read (or write) the image or type: extensions and names; returns their number.</summary>
        Public Function GetCompatibleFileFormats(ByVal mode As mcfmFileMode, ByVal typeOrObject As Object, ByVal flags As Integer, ByRef extensions As Object, ByRef descriptions As Object) As Integer
            Return GetAllFileFormats(mode, extensions, descriptions)
        End Function

        ''' <summary>The one extra write option of a format (JPEG: its quality); optionNumber -1 when there is none.</summary>
        Public Sub GetAdditionalOptions(ByRef optionNumber As Object, ByVal format As String, ByVal mode As mcfmFileMode, ByRef description As Object, ByRef valueType As Object, ByRef gui As Object, ByRef valueMin As Object, ByRef valueMax As Object, ByRef valueDefault As Object, ByRef propertyId As Object)
            If Key(format) = "jpg" OrElse Key(format) = "jpeg" Then
                optionNumber = 0
                description = "Quality"
                valueType = mcsovtValueType.mc_sov_Long
                gui = mcsguiGuiRepresentation.mc_gui_spin
                valueMin = 0
                valueMax = 100
                valueDefault = 90
                propertyId = "CompressionQuality"
            Else
                optionNumber = -1
            End If
        End Sub
        ''' <summary>Whether the stream is open on a file.</summary>
        Public ReadOnly Property IsOpen As Boolean
            Get
                Return FileName <> ""
            End Get
        End Property

        ''' <summary>The software that wrote the file (its Software tag).</summary>
        Public ReadOnly Property Software As String
            Get
                Return CStr(TagValue(mcctSTREAMTAGS.mcctSTREAMTAGS_Software))
            End Get
        End Property
    End Class
End Namespace
