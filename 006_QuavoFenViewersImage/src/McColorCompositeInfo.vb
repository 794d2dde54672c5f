' Holds the display settings of one colour-composite channel, captured from an McImage, and writes
' them back to an image-set channel or an image through the ApplyTo overloads. The spatial
' calibration getter derives a binning-scaled calibration on first read, registers it with the
' application's calibration list and caches it. Setting Binning or SpatialCalibration drops that
' cache, so the next read derives it again from current values.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets

Public Class McColorCompositeInfo
    Implements ICloneable
    Private m_Color As McColor
    Private m_DisplayInfo As McDisplayInfo
    Private m_Offset As McOffset '5.2.A4.i3
    Private m_Binning As McBinning '5.2.A4.b1.5.4
    Private m_SCalibration As McSpatialCalib '8.8.A.8
    Private m_SCalibrationBinning As McSpatialCalib '8.8.N.b
    Public Sub New(ByVal mcImage As McImage)
        ' Reload is set on colour and display info right after Init, presumably so they are read
        ' fresh from the image.
        Me.m_Color.Init(mcImage)
        Me.m_Color.Reload = True
        Me.m_DisplayInfo.Init(mcImage)
        Me.m_DisplayInfo.Reload = True
        Me.m_Offset.Init()
        Me.m_Binning.Init(mcImage)
        Me.m_SCalibration = mcImage.SpatialCalibration
        ' Left empty until the SpatialCalibration getter first sees binning other than 1 on either
        ' axis.
        Me.m_SCalibrationBinning = Nothing
    End Sub
    Public Property Color() As McColor
        Get
            Return Me.m_Color
        End Get
        Set(ByVal value As McColor)
            Me.m_Color = value
        End Set
    End Property
    Public Property DisplayInfo() As McDisplayInfo '6.4.C.4.b.d
        Get
            Return Me.m_DisplayInfo
        End Get
        Set(ByVal value As McDisplayInfo) '6.4.C.4.b.d
            Me.m_DisplayInfo = value
        End Set
    End Property
    Public Property Offset() As McOffset
        Get
            Return Me.m_Offset
        End Get
        Set(ByVal value As McOffset)
            Me.m_Offset = value
        End Set
    End Property
    '5.2.A4.b1.5.4
    Public Property Binning() As McBinning
        Get
            Return Me.m_Binning
        End Get
        Set(ByVal value As McBinning)
            Me.m_Binning = value
            ' The cached calibration was scaled for the old binning, so it is removed from the
            ' application list unless still in use, then forgotten.
            If Me.m_SCalibrationBinning IsNot Nothing Then
                If Not Me.m_SCalibrationBinning.IsInUse Then
                    McApplication.ThisApplication.SpatialCalibs.Remove(Me.m_SCalibrationBinning)
                End If
                Me.m_SCalibrationBinning = Nothing
            End If
        End Set
    End Property
    '8.8.N.b
    Public Property SpatialCalibration() As McSpatialCalib
        Get
            '6.4.B.6.g.h.m.f.b
            If Me.m_SCalibration IsNot Nothing Then
                ' With binning X=2, Y=4, a derived calibration with factors 1/2 = 0.5 and 1/4 =
                ' 0.25 is added once and returned on later reads.
                If (Me.m_Binning.X <> 1) OrElse (Me.m_Binning.Y <> 1) Then
                    If Me.m_SCalibrationBinning Is Nothing Then
                        Me.m_SCalibrationBinning = McApplication.ThisApplication. _
                         SpatialCalibs.AddDerived(Me.m_SCalibration, 1 / Me.m_Binning.X, 1 / Me.m_Binning.Y, True)
                    End If
                    Return Me.m_SCalibrationBinning
                End If
            End If
            ' Reached when there is no base calibration or binning is 1 on both axes; this may
            ' return Nothing.
            Return Me.m_SCalibration
        End Get
        Set(ByVal value As McSpatialCalib)
            Me.m_SCalibration = value
            If Me.m_SCalibrationBinning IsNot Nothing Then
                If Not Me.m_SCalibrationBinning.IsInUse Then
                    McApplication.ThisApplication.SpatialCalibs.Remove(Me.m_SCalibrationBinning)
                End If
                Me.m_SCalibrationBinning = Nothing
            End If
        End Set
    End Property
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' The copy is shallow: calibration references are shared with the clone, except the
        ' cached derived one, which the clone derives again on demand.
        Dim copy As McColorCompositeInfo = DirectCast(Me.MemberwiseClone(), McColorCompositeInfo)
        ' Clearing it keeps either copy's setters from removing a calibration that the other copy
        ' still returns.
        copy.m_SCalibrationBinning = Nothing
        Return copy
    End Function
#Region "Update"
    ''' <summary>
    ''' Both overloads apply colour, display info, offset and binning in the same order; the spatial
    ''' calibration is not applied here.
    ''' </summary>
    Friend Sub ApplyTo(ByVal channel As McImageSetImageChannel)
        Me.m_Color.ApplyTo(channel)
        Me.m_DisplayInfo.ApplyTo(channel)
        Me.m_Offset.ApplyTo(channel)
        Me.m_Binning.ApplyTo(channel) '5.2.A4.b1.5.4
    End Sub
    Friend Sub ApplyTo(ByVal image As McImage)
        Me.m_Color.ApplyTo(image)
        Me.m_DisplayInfo.ApplyTo(image)
        Me.m_Offset.ApplyTo(image)
        Me.m_Binning.ApplyTo(image) '5.2.A4.b1.5.4
    End Sub
#End Region
End Class
