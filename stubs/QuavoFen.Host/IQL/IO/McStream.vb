' Stand-in for the host engine's image file stream: the format and compression a file is written
' with, which pixel types and compressions each format takes, and per-format attributes (JPEG quality).
Namespace QuavoFen.IQL.IO
    Public Class McStream
        Public Property Format As String = "tif"
        Public Property Compression As mcscCompression = mcscCompression.mcscCompressNone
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

        ''' <summary>A writer attribute: JPEG takes CompressionQuality (0-100); other names or formats throw.</summary>
        Default Public Property Attributes(ByVal name As String) As Object
            Get
                Return _attributes(name)
            End Get
            Set(ByVal value As Object)
                If SubClass Is Nothing OrElse Not String.Equals(name, "CompressionQuality", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("No attribute " & name & " for " & Format)
                _attributes(name) = value
            End Set
        End Property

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
    End Class
End Namespace
