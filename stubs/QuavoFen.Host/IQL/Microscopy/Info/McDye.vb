' Stand-in for the host's McDye: a fluorescent dye (wavelengths, tint colour); it writes its properties and tint into an image.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Microscopy.Info
    Public Class McDye
        Friend Parent As McDyes

        Private _name As String = ""
        Private _tint As Integer

        ''' <summary>The image property names a dye writes, in the namespace "".</summary>
        Public Shared ReadOnly ImagePropertyNames As String() = {"Dye", "EmissionWavelength", "ExcitationWavelength"}

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                If Parent IsNot Nothing Then Parent.OnDyeChanged(Me, mcDyePropertyIDs.mcDyeName)
            End Set
        End Property

        Public Property EmissionWavelength As Double
        Public Property ExcitationWavelength As Double
        Public Property DisplayWavelength As Double
        Public Property Description As String = ""

        ''' <summary>The tint colour as an OLE colour.</summary>
        Public Property Tint As Integer
            Get
                Return _tint
            End Get
            Set(ByVal value As Integer)
                _tint = value
                If Parent IsNot Nothing Then Parent.OnDyeChanged(Me, mcDyePropertyIDs.mcDyeTint)
            End Set
        End Property

        Public Sub ApplyProperties(ByVal image As McImage)
            Dim values As Object() = {Name, EmissionWavelength, ExcitationWavelength}
            For i As Integer = 0 To ImagePropertyNames.Length - 1
                image.Properties(ImagePropertyNames(i), "") = values(i)
            Next
        End Sub

        Public Sub RemoveProperties(ByVal image As McImage)
            For Each n As String In ImagePropertyNames
                image.Properties.Remove(n, "")
            Next
        End Sub

        ''' <summary>Shows the image in the dye's colour (its display tint).</summary>
        Public Sub ApplyTint(ByVal image As McImage)
            image.LookupTable.DisplayTint = Tint
        End Sub

        Public Sub RemoveTint(ByVal image As McImage)
            image.LookupTable.DisplayTint = -1
        End Sub

        Friend Function ToXml() As XElement
            Return New XElement("Dye", New XAttribute("Name", Name), New XAttribute("EmissionWavelength", EmissionWavelength),
                                New XAttribute("ExcitationWavelength", ExcitationWavelength), New XAttribute("DisplayWavelength", DisplayWavelength),
                                New XAttribute("Description", Description), New XAttribute("Tint", Tint))
        End Function

        Friend Sub FromXml(ByVal e As XElement)
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            _name = If(e.@Name, "")
            EmissionWavelength = Double.Parse(If(e.@EmissionWavelength, "0"), inv)
            ExcitationWavelength = Double.Parse(If(e.@ExcitationWavelength, "0"), inv)
            DisplayWavelength = Double.Parse(If(e.@DisplayWavelength, "0"), inv)
            Description = If(e.@Description, "")
            _tint = Integer.Parse(If(e.@Tint, "0"), inv)
        End Sub

        ''' <summary>Writes the tint into the image (bApply) or takes it off.</summary>
        Public Sub ApplyTint(ByVal image As McImage, ByVal bApply As Boolean)
            If bApply Then ApplyTint(image) Else RemoveTint(image)
        End Sub
    End Class
End Namespace
