' Stand-in for the host's McSpatialCalib: a spatial calibration (pixel size, unit, origin, angle, flags).
Namespace QuavoFen.IQL.Calibrations
    Public Class McSpatialCalib
        Implements IMcSpatialCalib
        Friend Parent As McSpatialCalibs

        ''' <summary>Property codes of McSpatialCalibs.Changed.</summary>
        Public Const PropertyName As Integer = 9001
        Public Const PropertyValues As Integer = 9000

        Private _name As String = ""
        Private _pixelSizeX As Double = 1
        Private _pixelSizeY As Double = 1
        Private _unit As mcSpatialUnit
        Private _flags As Integer

        Private Sub Changed(ByVal code As Integer)
            If Parent IsNot Nothing Then Parent.OnChanged(Me, code)
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                Changed(PropertyName)
            End Set
        End Property

        Public Property PixelSizeX As Double
            Get
                Return _pixelSizeX
            End Get
            Set(ByVal value As Double)
                _pixelSizeX = value
                Changed(PropertyValues)
            End Set
        End Property

        Public Property PixelSizeY As Double
            Get
                Return _pixelSizeY
            End Get
            Set(ByVal value As Double)
                _pixelSizeY = value
                Changed(PropertyValues)
            End Set
        End Property

        Public Property Unit As mcSpatialUnit
            Get
                Return _unit
            End Get
            Set(ByVal value As mcSpatialUnit)
                _unit = value
                Changed(PropertyValues)
            End Set
        End Property

        Public Property Flags As Integer
            Get
                Return _flags
            End Get
            Set(ByVal value As Integer)
                _flags = value
                Changed(PropertyValues)
            End Set
        End Property

        Public Property UnitName As String = ""
        Private _unitAbbrev As String = ""
        ''' <summary>The abbreviation given, or else that of the unit (pix for pixels).</summary>
        Public Property UnitAbbrev As String
            Get
                If _unitAbbrev <> "" OrElse _unit = mcSpatialUnit.mcSpatialUnitUserDefined Then Return _unitAbbrev
                If _unit = mcSpatialUnit.mcSpatialUnitMicron OrElse _unit = mcSpatialUnit.um Then Return "µm"
                If _unit < mcSpatialUnit.mcUnitNanometer OrElse _unit > mcSpatialUnit.mcUnitMil Then Return "pix"
                Return "nm µm mm cm m km in ft yd mi mil".Split(" "c)(_unit - mcSpatialUnit.mcUnitNanometer)
            End Get
            Set(ByVal value As String)
                _unitAbbrev = value
            End Set
        End Property
        Public Property ConversionFactor As Double = 1
        Public Property AngularOffset As Double
        Public Property PixelOriginX As Double
        Public Property PixelOriginY As Double
        ''' <summary>True while an image or another calibration refers to it.</summary>
        Public Property IsInUse As Boolean

        Public Function ToXml() As XElement
            Return New XElement("SpatialCalibration", New XAttribute("Name", Name), New XAttribute("PixelSizeX", PixelSizeX), New XAttribute("PixelSizeY", PixelSizeY),
                                New XAttribute("Unit", CInt(Unit)), New XAttribute("UnitName", UnitName), New XAttribute("UnitAbbrev", _unitAbbrev),
                                New XAttribute("ConversionFactor", ConversionFactor), New XAttribute("AngularOffset", AngularOffset),
                                New XAttribute("PixelOriginX", PixelOriginX), New XAttribute("PixelOriginY", PixelOriginY), New XAttribute("Flags", Flags))
        End Function

        Public Shared Function FromXml(ByVal e As XElement) As McSpatialCalib
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Return New McSpatialCalib With {._name = If(e.@Name, ""), ._pixelSizeX = Double.Parse(e.@PixelSizeX, inv), ._pixelSizeY = Double.Parse(e.@PixelSizeY, inv),
                ._unit = CType(Integer.Parse(e.@Unit, inv), mcSpatialUnit), .UnitName = If(e.@UnitName, ""), .UnitAbbrev = If(e.@UnitAbbrev, ""),
                .ConversionFactor = Double.Parse(e.@ConversionFactor, inv), .AngularOffset = Double.Parse(e.@AngularOffset, inv),
                .PixelOriginX = Double.Parse(e.@PixelOriginX, inv), .PixelOriginY = Double.Parse(e.@PixelOriginY, inv), ._flags = Integer.Parse(e.@Flags, inv)}
        End Function

        ''' <summary>True when the calibration is locked against changes (the locked flag).</summary>
        Public Function IsLocked(ByVal reserved As Object) As Boolean
            Return (_flags And mcCalibrationFlags.mcCalibrationFlagLocked) <> 0
        End Function

        ''' <summary>Converts x, y pairs from calibrated units (microns) to pixels, in place.</summary>
        Public Sub UnCalibrateFloatPoints(ByRef points() As Single)
            For i As Integer = 0 To points.Length - 2 Step 2
                points(i) = CSng(points(i) / PixelSizeX)
                points(i + 1) = CSng(points(i + 1) / PixelSizeY)
            Next
        End Sub

        ''' <summary>True when both give the same pixel size in the same unit (and name unless ignored).</summary>
        Public Function IsEquivalent(ByVal other As McSpatialCalib, Optional ByVal ignoreName As Boolean = False) As Boolean
            Return other IsNot Nothing AndAlso other.PixelSizeX = PixelSizeX AndAlso other.PixelSizeY = PixelSizeY AndAlso other.Unit = Unit AndAlso (ignoreName OrElse other.Name = Name)
        End Function

        ''' <summary>Turns pixel points into calibrated units (scaled by the pixel size from the pixel origin), in place.</summary>
        Public Sub CalibrateFloatPoints(ByRef points As Object)
            For i As Integer = 0 To CType(points, Array).Length - 1
                Dim p As QuavoFen.IQL.ObjectManager.SINGLEPOINT = CType(points(i), QuavoFen.IQL.ObjectManager.SINGLEPOINT)
                p.x = CSng((p.x - PixelOriginX) * PixelSizeX)
                p.y = CSng((p.y - PixelOriginY) * PixelSizeY)
                points(i) = p
            Next
        End Sub
    End Class
End Namespace
