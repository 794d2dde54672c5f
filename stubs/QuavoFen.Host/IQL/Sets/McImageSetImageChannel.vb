' Stand-in for a channel of an image set: name, emission, tint, offsets, binning and display settings.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Sets
    Public Class McImageSetImageChannel
        Inherits McImageSetChannel
        Private ReadOnly _contrast As New McLookupTable()

        Public Property Name As String = ""
        Public Property Dye As QuavoFen.IQL.Microscopy.Info.McDye
        Public Property EmissionWavelength As Double
        Public Property Tint As Integer = -1
        Public Property XOffset As Integer
        Public Property YOffset As Integer
        Public Property ZOffset As Integer
        Public Property XBinning As Integer = 1
        Public Property YBinning As Integer = 1

        Public ReadOnly Property ContrastSettings(Optional ByVal index As Integer = 0) As McLookupTable
            Get
                Return _contrast
            End Get
        End Property
        Public Property DisplayFlags As mcImageSetDisplayFlags
    End Class
End Namespace
