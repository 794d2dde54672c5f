' Stand-in for the host's McLens: an objective lens; it writes its properties into an image.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Microscopy.Info
    Public Class McLens
        Friend Parent As McLenses

        Private _name As String = ""
        Private _magnification As Double
        Private _na As Double
        Private _ri As Double = 1
        Private _medium As String = ""
        Private _description As String = ""
        Private _manufacturer As String = ""
        Private _partNumber As String = ""
        Private _colorKey As Integer = -1

        ''' <summary>The image property names a lens writes, in the namespace "".</summary>
        Public Shared ReadOnly ImagePropertyNames As String() = {"Lens", "Magnification", "NumericalAperture", "RefractiveIndex", "Medium"}

        Private Sub Changed(ByVal id As mcLensPropertyIDs)
            If Parent IsNot Nothing Then Parent.OnLensChanged(Me, id)
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value : Changed(mcLensPropertyIDs.mcLensName)
            End Set
        End Property

        Public Property Magnification As Double
            Get
                Return _magnification
            End Get
            Set(ByVal value As Double)
                _magnification = value : Changed(mcLensPropertyIDs.mcLensMagnification)
            End Set
        End Property

        Public Property NumericalAperture As Double
            Get
                Return _na
            End Get
            Set(ByVal value As Double)
                _na = value : Changed(mcLensPropertyIDs.mcLensNumericalAperture)
            End Set
        End Property

        Public Property RefractiveIndex As Double
            Get
                Return _ri
            End Get
            Set(ByVal value As Double)
                _ri = value : Changed(mcLensPropertyIDs.mcLensRefractiveIndex)
            End Set
        End Property

        Public Property Medium As String
            Get
                Return _medium
            End Get
            Set(ByVal value As String)
                _medium = value : Changed(mcLensPropertyIDs.mcLensMedium)
            End Set
        End Property

        Public Property Description As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = value : Changed(mcLensPropertyIDs.mcLensDescription)
            End Set
        End Property

        Public Property Manufacturer As String
            Get
                Return _manufacturer
            End Get
            Set(ByVal value As String)
                _manufacturer = value : Changed(mcLensPropertyIDs.mcLensManufacturer)
            End Set
        End Property

        Public Property PartNumber As String
            Get
                Return _partNumber
            End Get
            Set(ByVal value As String)
                _partNumber = value : Changed(mcLensPropertyIDs.mcLensPartNumber)
            End Set
        End Property

        ''' <summary>The lens colour as an OLE colour; negative for none.</summary>
        Public Property ColorKey As Integer
            Get
                Return _colorKey
            End Get
            Set(ByVal value As Integer)
                _colorKey = value : Changed(mcLensPropertyIDs.mcLensColorKey)
            End Set
        End Property

        ''' <summary>Writes the lens name, magnification, NA, RI and medium into the image's properties.</summary>
        Public Sub ApplyProperties(ByVal image As McImage)
            Dim values As Object() = {Name, Magnification, NumericalAperture, RefractiveIndex, Medium}
            For i As Integer = 0 To ImagePropertyNames.Length - 1
                image.Properties(ImagePropertyNames(i), "") = values(i)
            Next
        End Sub

        ''' <summary>Removes the lens properties from the image.</summary>
        Public Sub RemoveProperties(ByVal image As McImage)
            For Each n As String In ImagePropertyNames
                image.Properties.Remove(n, "")
            Next
        End Sub

        Friend Sub CopyFrom(ByVal other As McLens)
            _magnification = other.Magnification : _na = other.NumericalAperture : _ri = other.RefractiveIndex
            _medium = other.Medium : _description = other.Description : _manufacturer = other.Manufacturer
            _partNumber = other.PartNumber : _colorKey = other.ColorKey
        End Sub

        Friend Function ToXml() As XElement
            Return New XElement("Lens", New XAttribute("Name", Name), New XAttribute("Magnification", Magnification),
                                New XAttribute("NumericalAperture", NumericalAperture), New XAttribute("RefractiveIndex", RefractiveIndex),
                                New XAttribute("Medium", Medium), New XAttribute("Description", Description),
                                New XAttribute("Manufacturer", Manufacturer), New XAttribute("PartNumber", PartNumber),
                                New XAttribute("ColorKey", ColorKey))
        End Function

        Friend Sub FromXml(ByVal e As XElement)
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            _name = If(e.@Name, "")
            _magnification = Double.Parse(If(e.@Magnification, "0"), inv)
            _na = Double.Parse(If(e.@NumericalAperture, "0"), inv)
            _ri = Double.Parse(If(e.@RefractiveIndex, "1"), inv)
            _medium = If(e.@Medium, "") : _description = If(e.@Description, "")
            _manufacturer = If(e.@Manufacturer, "") : _partNumber = If(e.@PartNumber, "")
            _colorKey = Integer.Parse(If(e.@ColorKey, "-1"), inv)
        End Sub
    End Class
End Namespace
