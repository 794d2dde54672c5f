' Holds a channel's color identity: a channel name, an emission wavelength and a display tint. It
' is filled from an image's properties, its lookup table, a dye record or explicit values. A
' channel name is kept only when the tint helper recognises it. ApplyTo copies the values onto an
' image-set channel, writing the name and emission only when they are set but always writing the
' tint as an OLE color; the image overload does nothing. Reload is only stored here, for callers
' to read.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Microscopy.Info
Imports System.Drawing

Public Structure McColor
    Private sChannelName As String 'Transient
    Private dEmission As Double 'Transient
    Private cColor As System.Drawing.Color '5.2.A4.m workaround bug 2532
    Private _Reload As Boolean
    Public ReadOnly Property ChannelName() As String
        Get
            Return sChannelName
        End Get
    End Property
    Public ReadOnly Property Emission() As Double
        Get
            Return dEmission
        End Get
    End Property
    Public ReadOnly Property Color() As System.Drawing.Color
        Get
            Return cColor
        End Get
    End Property
    Public Property Reload() As Boolean
        Get
            Return _Reload
        End Get
        Set(ByVal value As Boolean)
            _Reload = value
        End Set
    End Property
#Region "Init"
    '8.11.M.B
    Public Sub Init(ByVal mcImage As McImage)
        ' The name is cleared first, so an image without a recognised ChannelName ends up with
        ' Nothing rather than a name left over from an earlier Init.
        sChannelName = Nothing
        '12.10.a di Init con preselezione colore
        Dim c As System.Drawing.Color
        If mcImage.Properties.Exists("ChannelName") Then
            sChannelName = mcImage.Properties.Item("ChannelName")
            ' A name whose tint lookup returns an empty color is discarded. c only receives the
            ' lookup's output and is not used afterwards.
            If Ribbon.Adjust.ShFns.GetTintColor(sChannelName, c).IsEmpty Then sChannelName = Nothing
        End If
        ' The emission falls back to 0 when the property is absent, and ApplyTo treats 0 as "leave
        ' the channel's wavelength alone".
        dEmission = 0
        If mcImage.Properties.Exists("EmissionWavelength") Then dEmission = mcImage.Properties.Item("EmissionWavelength")
        ' Here the tint is resolved from the image with the current cColor passed in, whereas
        ' InitLUT takes it from the lookup table.
        cColor = Ribbon.Adjust.ShFns.GetTintColor(mcImage, cColor)
    End Sub
    '13.09.H.9.a
    Public Sub InitLUT(ByVal mcImage As McImage)
        ' TryCast yields Nothing when the lookup tables lack the extended interface, and then the
        ' tint keeps whatever value it already had.
        Dim mcLUT As IMcLookupTablesEx = TryCast(mcImage.LookupTables, IMcLookupTablesEx)
        sChannelName = Nothing
        Dim c As System.Drawing.Color
        If mcImage.Properties.Exists("ChannelName") Then
            sChannelName = mcImage.Properties.Item("ChannelName")
            If Ribbon.Adjust.ShFns.GetTintColor(sChannelName, c).IsEmpty Then sChannelName = Nothing
        End If
        dEmission = 0
        If mcImage.Properties.Exists("EmissionWavelength") Then dEmission = mcImage.Properties.Item("EmissionWavelength")
        If mcLUT IsNot Nothing Then
            ' A negative DisplayTint leaves cColor unchanged; a non-negative one is decoded as an
            ' OLE color.
            If mcLUT.DisplayTint >= 0 Then cColor = ColorTranslator.FromOle(mcLUT.DisplayTint)
        End If
    End Sub
    Public Sub Init(ByVal mcDye As McDye)
        sChannelName = mcDye.Name
        dEmission = mcDye.EmissionWavelength
        cColor = Ribbon.Adjust.ShFns.ColorFrom(mcDye.Tint)
    End Sub
    Public Sub Init(ByVal channelName As String, ByVal emission As Double, ByVal color As System.Drawing.Color) '8.11.O.m
        sChannelName = channelName
        dEmission = emission
        cColor = color
    End Sub
    Public Sub Init(ByVal emission As Double, ByVal color As System.Drawing.Color)
        sChannelName = Nothing
        dEmission = emission
        cColor = color
    End Sub
    '8.11.M.C
    Public Sub Init(ByVal color As System.Drawing.Color)
        sChannelName = Nothing
        dEmission = 0
        cColor = color
    End Sub
#End Region
    ''' <summary>
    ''' Reload takes no part in the comparison, so two values that differ only in Reload compare
    ''' equal.
    ''' </summary>
    Public Shared Operator =(ByVal a As McColor, ByVal b As McColor) As Boolean
        Return (a.ChannelName = b.ChannelName) And (a.Emission = b.Emission) And (a.Color = b.Color)
    End Operator
    Public Shared Operator <>(ByVal a As McColor, ByVal b As McColor) As Boolean
        Return (a.ChannelName <> b.ChannelName) Or (a.Emission <> b.Emission) Or (a.Color <> b.Color)
    End Operator
    '9.4.D.2
    Public Overrides Function toString() As String
        Return String.Format(My.Resources.sColorFormat, Color.R, Color.G, Color.B)
    End Function
#Region "Update"
    Friend Sub ApplyTo(ByVal channel As McImageSetImageChannel) '5.2.A4.b1.1.1.4.1
        ' An empty name and a non-positive emission are skipped so the channel keeps its existing
        ' values, while the tint is always overwritten.
        If Not String.IsNullOrEmpty(sChannelName) Then channel.Name = sChannelName
        If dEmission > 0 Then channel.EmissionWavelength = dEmission
        channel.Tint = ColorTranslator.ToOle(cColor)
    End Sub
    Friend Sub ApplyTo(ByVal image As McImage)
        'Nop
    End Sub
#End Region
End Structure
