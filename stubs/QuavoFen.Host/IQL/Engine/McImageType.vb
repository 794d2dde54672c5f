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

        Public Sub Initialize(ByVal organization As mcOrganization, ByVal dataType As mcPixelDataType, ByVal interpretation As mcInterpretation, ByVal bits As Integer, ByVal channels As Integer)
            Me.Organization = organization
            Me.DataType = dataType
            Me.Interpretation = interpretation
            BitsPerChannel = bits
            NumberOfChannels = channels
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

        Public Property PixelDataType As mcPixelDataType
            Get
                Return DataType
            End Get
            Set(ByVal value As mcPixelDataType)
                DataType = value
            End Set
        End Property

        ''' <summary>The intensities mapped to the ends of the type's range when an image is cast to it.</summary>
        Public Property MinCastingLuminance As Double
        Public Property MaxCastingLuminance As Double = 255
    End Class
End Namespace
