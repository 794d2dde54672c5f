' Holds a pair of per-axis binning factors that default to 1, can be read from an image's capture
' properties, and can be compared, formatted and written onto an image-set channel. Init(image)
' resets first and then overwrites each axis only when its property holds a positive integer, so a
' missing or invalid value leaves that axis at 1. ApplyTo for an image does nothing, so only the
' channel overload actually writes the factors.
Imports QuavoFen.IQL.Sets

Public Structure McBinning
    Public X As Integer
    Public Y As Integer
#Region "Init"
    Public Sub Init()
        Reset()
    End Sub
    Public Sub Init(ByVal image As IQL.Engine.McImage) '5.2.A4.i4.1
        Reset()
        Init(image, "CaptureBinningX", X)
        Init(image, "CaptureBinningY", Y)
    End Sub
    ''' <summary>
    ''' Changes value only when the property exists, is not Nothing, parses as an integer and is
    ''' above zero. For example "2" gives 2, while "0", "abc" or a missing key keep the current
    ''' value. Passing X or Y ByRef lets one helper fill either axis.
    ''' </summary>
    Public Sub Init(ByVal image As IQL.Engine.McImage, ByVal propertyName As String, ByRef value As Integer)
        Dim templatefactor As Integer
        If image.Properties.Exists(propertyName, "") AndAlso _
           image.Properties.Item(propertyName, "") IsNot Nothing AndAlso _
           Integer.TryParse(image.Properties.Item(propertyName, "").ToString, templatefactor) AndAlso templatefactor > 0 Then value = templatefactor
    End Sub
#End Region
    Public Sub Reset()
        X = 1
        Y = 1
    End Sub
    ''' <summary>
    ''' True when either axis differs from the default of 1, meaning a Reset would change something.
    ''' </summary>
    Public Function CanReset()
        Return (X <> 1) Or (Y <> 1)
    End Function
    Public Shared Operator =(ByVal a As McBinning, _
                             ByVal b As McBinning) As Boolean
        Return ((a.X = b.X) And (a.Y = b.Y))
    End Operator
    Public Shared Operator <>(ByVal a As McBinning, _
                              ByVal b As McBinning) As Boolean
        Return ((a.X <> b.X) Or (a.Y <> b.Y))
    End Operator
    '9.4.D.2
    Public Overrides Function toString() As String
        Return String.Format(My.Resources.sBinningFormat, X, Y)
    End Function
#Region "Update"
    Friend Sub ApplyTo(ByVal channel As McImageSetImageChannel)
        channel.XBinning = X
        channel.YBinning = Y
    End Sub
    Friend Sub ApplyTo(ByVal image As IQL.Engine.McImage)
        'Nop
    End Sub
#End Region
End Structure
