' Carries Voronoi settings as command parameters for BaseOptionsCommand: map type, whether centers
' are shown, and the measurement type. When no source object is passed, the constructor fills them
' from the add-in's current Voronoi options. Each setter stores its value and then passes the
' matching Properties member to AddProp.
Imports Microsoft.VisualBasic
Imports DevComponents.DotNetBar
Imports DevComponents
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Overlays
Imports QuavoFen.IQL.Application
Imports System

Public Class VoronoiOptionsCommand

    Inherits BaseOptionsCommand(Of VoronoiOptionsCommand.Properties)

    ''' <summary>
    ''' Each member pairs with the same-named property below, so adding a property means adding a
    ''' member.
    ''' </summary>
    Public Enum Properties

        MapType
        ShowCenters
        MeasureObjects

    End Enum

    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent, obj)
        ' Options are read only when obj is Nothing; a supplied obj is handled by the base
        ' constructor alone.
        If obj Is Nothing Then
            Me.ReadFromObject(McMeasurements.ThisAddin.Options.Voronoi)
        End If
    End Sub

    <CommandParameter()> _
      Public Property MapType() As VoronoiOptions.eMapType
        Get
            Return _mapType
        End Get
        Set(ByVal value As VoronoiOptions.eMapType)
            _mapType = value
            Me.AddProp(Properties.MapType)
        End Set
    End Property
    ''' <summary>
    ''' These fields have no initializers. They hold their enum or Boolean defaults until
    ''' ReadFromObject or a setter assigns them.
    ''' </summary>
    Private _mapType As VoronoiOptions.eMapType

    <CommandParameter()> _
     Public Property ShowCenters() As Boolean
        Get
            Return _showCenters
        End Get
        Set(ByVal value As Boolean)
            _showCenters = value
            ' AddProp is called even when ShowCenters is set to the value it already holds.
            Me.AddProp(Properties.ShowCenters)
        End Set
    End Property
    Private _showCenters As Boolean

    <CommandParameter()> _
Public Property MeasureObjects() As VoronoiOptions.eMeasureType
        Get
            Return _measureObjects
        End Get
        Set(ByVal value As VoronoiOptions.eMeasureType)
            _measureObjects = value
            ' This is the same store-then-AddProp sequence as the other two setters.
            Me.AddProp(Properties.MeasureObjects)
        End Set
    End Property
    Private _measureObjects As VoronoiOptions.eMeasureType
End Class
