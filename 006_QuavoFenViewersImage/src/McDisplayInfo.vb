' Holds one channel's display adjustment: check state, brightness, contrast, gamma, black and
' white levels, and the image's value range. It is copied from an image's lookup table and written
' either to a channel's first contrast setting or to an image's lookup table, each followed by
' Realize. The defaults are brightness and contrast 50 and gamma 1. Reset also moves the levels to
' the stored range, so RangeMin and RangeMax need to be filled by Init(mcImage) first. Equality
' covers the state, the BCG values and the levels, but not the range or Reload.
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Microscopy.Info

Public Structure McDisplayInfo
    Public State As CheckState
    Public Brightness As Integer
    Public Contrast As Integer
    Public Gamma As Double
    Public BLevel As Double 'Transient
    Public WLevel As Double 'Transient
    Public RangeMin As Double 'Transient
    Public RangeMax As Double 'Transient
    Public Reload As Boolean
#Region "Init"
    ''' <summary>
    ''' Sets only the state and the BCG defaults; the levels and range keep their previous values,
    ''' which are zero in a new structure.
    ''' </summary>
    Public Sub Init()
        State = CheckState.Checked
        Brightness = 50
        Contrast = 50
        Gamma = 1.0
    End Sub
    Public Sub Init(ByVal mcImage As McImage)
        State = CheckState.Checked
        With mcImage.LookupTable
            Brightness = .Brightness
            Contrast = .Contrast
            Gamma = .Gamma
            BLevel = .BlackLevel
            WLevel = .WhiteLevel
        End With
        RangeMin = mcImage.RangeMin
        RangeMax = mcImage.RangeMax
    End Sub
#End Region
    Public Sub Reset()
        Brightness = 50 '6.4.C.4.g
        Contrast = 50 '6.4.C.4.g
        Gamma = 1 '6.4.C.4.g
        BLevel = RangeMin
        WLevel = RangeMax
    End Sub
    ''' <summary>
    ''' True when any value that Reset touches differs from its reset target; State is not checked.
    ''' For example, 50/50/1 with BLevel = RangeMin and WLevel = RangeMax gives False.
    ''' </summary>
    Public Function CanReset() As Boolean
        Return (Brightness <> 50 OrElse Contrast <> 50 OrElse Gamma <> 1 _
         OrElse BLevel <> RangeMin OrElse WLevel <> RangeMax) '6.4.C.4.g displayinfo fix
    End Function
    Public Shared Operator =(ByVal a As McDisplayInfo, _
                             ByVal b As McDisplayInfo) As Boolean
        Return ((a.State = b.State) And (a.Brightness = b.Brightness) And (a.Contrast = b.Contrast) _
         And (a.Gamma = b.Gamma) And (a.BLevel = b.BLevel) And (a.WLevel = b.WLevel))
    End Operator
    Public Shared Operator <>(ByVal a As McDisplayInfo, _
                              ByVal b As McDisplayInfo) As Boolean
        Return ((a.State <> b.State) Or (a.Brightness <> b.Brightness) Or (a.Contrast <> b.Contrast) _
         Or (a.Gamma <> b.Gamma) Or (a.BLevel <> b.BLevel) Or (a.WLevel <> b.WLevel))
    End Operator
    ''' <summary>
    ''' Gives an integer view of Gamma, converted through the shared helpers in both directions;
    ''' setting it replaces Gamma.
    ''' </summary>
    Public Property NormalisedGamma() As Integer
        Get
            Return Ribbon.Adjust.ShFns.NormalisedGamma(Gamma)
        End Get
        Set(ByVal value As Integer)
            Gamma = Ribbon.Adjust.ShFns.RealGamma(value)
        End Set
    End Property
    '9.4.D.2
    Public Function ToStringBCG() As String
        Return String.Format(My.Resources.sDisplayBCGFormat, Brightness, Contrast, Gamma.ToStringEx(-1, False, True, True))
    End Function
    Public Function ToStringBCGBW() As String
        ' Same as ToStringBCG, with the black and white levels added, all formatted through
        ' ToStringEx.
        Return String.Format(My.Resources.sDisplayBCGBWFormat, _
                             Brightness, Contrast, Gamma.ToStringEx(-1, False, True, True), BLevel.ToStringEx(-1, False, True, True), WLevel.ToStringEx(-1, False, True, True))
    End Function
    '6.4.C.4.b.d
#Region "Update"
    Friend Sub ApplyTo(ByVal channel As McImageSetImageChannel)
        ' Only the first contrast setting of the channel is written, and Realize comes after all
        ' five values are assigned.
        With channel.ContrastSettings(0)
            .Brightness = Brightness
            .Contrast = Contrast
            .Gamma = Gamma
            .BlackLevel = BLevel
            .WhiteLevel = WLevel
            .Realize()
        End With
    End Sub
    Friend Sub ApplyTo(ByVal image As McImage)
        With image.LookupTable
            .Brightness = Brightness
            .Contrast = Contrast
            .Gamma = Gamma
            .BlackLevel = BLevel
            .WhiteLevel = WLevel
            .Realize()
        End With
    End Sub
#End Region
End Structure
