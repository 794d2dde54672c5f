' Stand-in for the host engine's pixel type of an image: organisation, data type, colour
' interpretation, bits per channel and channels (or component kind). The stand-in keeps 8 or 16
' bits per channel of a known interpretation.
Namespace QuavoFen.IQL.Engine
    Public Class McImageType
        Public Property Organization As mcOrganization
        Public Property DataType As mcPixelDataType
        Public Property Interpretation As mcInterpretation = CType(-1, mcInterpretation)
        Public Property BitsPerChannel As Integer = 8
        Public Property NumberOfChannels As Integer = 1

        Public Sub Initialize(ByVal organization As mcOrganization, ByVal pixelDataType As mcPixelDataType, ByVal interpretation As mcInterpretation, ByVal bitsPerChannel As Integer, ByVal numberOfChannels As Integer)
            Me.Organization = organization
            Me.DataType = pixelDataType
            Me.Interpretation = interpretation
            Me.BitsPerChannel = bitsPerChannel
            Me.NumberOfChannels = numberOfChannels
        End Sub

        ''' <summary>True when the other type has the same pixel layout.</summary>
        Public Function IsEquivalent(ByVal other As McImageType) As Boolean
            Return other IsNot Nothing AndAlso other.BitsPerChannel = BitsPerChannel AndAlso other.NumberOfChannels = NumberOfChannels
        End Function

        Public ReadOnly Property IsValid As Boolean
            Get
                Return (BitsPerChannel = 8 OrElse BitsPerChannel = 16) AndAlso Interpretation >= 0
            End Get
        End Property
        ''' <summary>Takes the organisation, data type, interpretation, bits and channels of another type.</summary>
        Public Sub MakeDuplicateOf(ByVal other As McImageType)
            Initialize(other.Organization, other.DataType, other.Interpretation, other.BitsPerChannel, other.NumberOfChannels)
        End Sub

        Public Property PixelDataType As mcPixelDataType
            Get
                Return DataType
            End Get
            Set(ByVal value As mcPixelDataType)
                DataType = value
            End Set
        End Property

        ''' <summary>The type's name ("Gray", "RGB"), or a channel's ("Red", "Green", "Blue").</summary>
        Public ReadOnly Property NameOfTypeOrChannel(ByVal channel As Integer) As String
            Get
                If channel >= 0 AndAlso NumberOfChannels = 3 Then Return {"Red", "Green", "Blue"}(Math.Min(2, channel))
                Return If(NumberOfChannels = 3, "RGB", "Gray")
            End Get
        End Property
        ''' <summary>The intensities mapped to the ends of the type's range when an image is cast to it.</summary>
        Public Property MinCastingLuminance As Double
        Public Property MaxCastingLuminance As Double = 255
    End Class
End Namespace
