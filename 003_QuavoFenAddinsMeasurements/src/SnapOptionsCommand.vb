' Carries snap and caliper settings as command parameters for BaseOptionsCommand. Each property
' setter stores its value and then passes the matching Properties member to AddProp. Unlike the
' sorted-object and Voronoi option commands, the constructor does not read current values from the
' add-in options when obj is Nothing. Fields never set therefore keep their initializers.
Imports Microsoft.VisualBasic
Imports DevComponents.DotNetBar
Imports DevComponents
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Overlays
Imports QuavoFen.IQL.Application
Imports System

Public Class SnapOptionsCommand

    Inherits BaseOptionsCommand(Of SnapOptionsCommand.Properties)

    ''' <summary>
    ''' There is one member per settable property, and each setter passes its own member to AddProp.
    ''' A new property needs a new member here, with the same name.
    ''' </summary>
    Public Enum Properties

        SnapToImage
        SnapRadius
        CaliperMatchLength
        CaliperWidth

    End Enum

    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand, ByVal obj As Object)
        ' obj is handed to the base constructor only; no options are read here.
        MyBase.New(parent, obj)
    End Sub

    <CommandParameter()> _
      Public Property SnapToImage() As McMMOptions.mcmmSnapMethods
        Get
            Return _snapToImage
        End Get
        Set(ByVal value As McMMOptions.mcmmSnapMethods)
            _snapToImage = value
            Me.AddProp(Properties.SnapToImage)
        End Set
    End Property
    ''' <summary>
    ''' The initializers supply the values used when no setter runs: no snapping, radius 7, match
    ''' length 3 and width 1.
    ''' </summary>
    Private _snapToImage As McMMOptions.mcmmSnapMethods = McMMOptions.mcmmSnapMethods.mcmmSnapNone

    <CommandParameter()> _
     Public Property SnapRadius() As Integer
        Get
            Return _snapRadius
        End Get
        Set(ByVal value As Integer)
            ' Assigning through the property calls AddProp even when the value is unchanged.
            _snapRadius = value
            Me.AddProp(Properties.SnapRadius)
        End Set
    End Property
    Private _snapRadius As Integer = 7

    <CommandParameter()> _
       Public Property CaliperMatchLength() As Integer
        Get
            Return _caliperMatchLength
        End Get
        Set(ByVal value As Integer)
            _caliperMatchLength = value
            Me.AddProp(Properties.CaliperMatchLength)
        End Set
    End Property
    Private _caliperMatchLength As Integer = 3

    <CommandParameter()> _
       Public Property CaliperWidth() As Integer
        Get
            Return _caliperWidth
        End Get
        Set(ByVal value As Integer)
            ' This follows the same store-then-AddProp order as the other setters.
            _caliperWidth = value
            Me.AddProp(Properties.CaliperWidth)
        End Set
    End Property
    Private _caliperWidth As Integer = 1

End Class
