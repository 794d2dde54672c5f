' Holds a channel's X and Y shift and its frame index, all zero by default, and writes them to an
' image-set channel; the image overload does nothing.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets

Public Structure McOffset
    Public X As Integer
    Public Y As Integer
    Public Frame As Integer
    '7.11.C.5.c.b4
#Region "Init"
    Public Sub Init()
        Reset()
    End Sub
#End Region
    Public Sub Reset()
        X = 0
        Y = 0
        Frame = 0
    End Sub
    ''' <summary>
    ''' True when any of the three values is nonzero, meaning a Reset would change something.
    ''' </summary>
    Public Function CanReset() As Boolean
        '9.1.T.3.d.f.c
        Return ((X <> 0) Or (Y <> 0) Or (Frame <> 0)) '6.4.C.4.g Fix Reset
    End Function
    Public Shared Operator =(ByVal a As McOffset, _
                             ByVal b As McOffset) As Boolean
        Return ((a.X = b.X) And (a.Y = b.Y) And (a.Frame = b.Frame))
    End Operator
    Public Shared Operator <>(ByVal a As McOffset, _
                              ByVal b As McOffset) As Boolean
        Return ((a.X <> b.X) Or (a.Y <> b.Y) Or (a.Frame <> b.Frame))
    End Operator
    '9.4.D.2
    Public Overrides Function toString() As String
        ' The frame is shown one-based, so Frame 0 is displayed as 1.
        Return String.Format(My.Resources.sOffsetFormat, X, Y, Frame + 1)
    End Function
#Region "Update"
    Friend Sub ApplyTo(ByVal channel As McImageSetImageChannel)
        channel.XOffset = X
        ' Y is negated on the channel, so Y = 5 becomes YOffset -5; Frame is passed to ZOffset
        ' unchanged.
        channel.YOffset = -Y
        channel.ZOffset = Frame
    End Sub
    Friend Sub ApplyTo(ByVal image As McImage)
        'Nop
    End Sub
#End Region
End Structure
