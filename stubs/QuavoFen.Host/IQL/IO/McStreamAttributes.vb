' Stand-in for the writer attributes of a file stream (by name).
Namespace QuavoFen.IQL.IO
    Public Class McStreamAttributes
        Private ReadOnly _stream As McStream
        Private ReadOnly _attributes As Dictionary(Of String, Object)

        Friend Sub New(ByVal stream As McStream, ByVal attributes As Dictionary(Of String, Object))
            _stream = stream
            _attributes = attributes
        End Sub

        ''' <summary>A writer attribute: JPEG takes CompressionQuality (0-100), "flf" its Descriptor file; other names or formats throw.</summary>
        Default Public Property Item(ByVal name As String) As Object
            Get
                Return _attributes(name)
            End Get
            Set(ByVal value As Object)
                If McStream.FormatKey(_stream.Format) = "flf" AndAlso String.Equals(name, "Descriptor", StringComparison.OrdinalIgnoreCase) Then
                    _attributes(name) = value
                    Return
                End If
                If _stream.SubClass Is Nothing OrElse Not String.Equals(name, "CompressionQuality", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("No attribute " & name & " for " & _stream.Format)
                _attributes(name) = value
            End Set
        End Property
    End Class
End Namespace
