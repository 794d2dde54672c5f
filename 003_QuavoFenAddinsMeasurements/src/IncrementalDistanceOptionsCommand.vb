' Holds the incremental distance tool options as recordable command parameters. Each setter stores
' its value and calls AddProp with the matching enum member, so the base class knows which options
' to apply. A command created without a source object is preloaded from the add-in's stored
' incremental distance options.
Imports QuavoFen.IQL.Application
Imports QuavoFen.Commands

Public Class IncrementalDistanceOptionsCommand
    Inherits QuavoFen.Commands.BaseObjectCommand(Of Properties)
    ''' <summary>
    ''' Each member names one public property below and is the key passed to AddProp.
    ''' </summary>
    Enum Properties
        StepSize
        DistanceType
        AutoAngle
        Angle
        HideBaseLines
        CalibratedStepSize
    End Enum

    Sub New()
        Me.New(Nothing)
    End Sub


    Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    ''' <summary>
    ''' When obj is Nothing the add-in's current incremental distance options are read in; otherwise
    ''' the base constructor receives obj and this read is skipped.
    ''' </summary>
    Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent, obj, "Measure.Tools.Gadgets.IncrDistance")

        If obj Is Nothing Then
            Me.ReadFromObject(McMeasurements.ThisAddin.Options.IncrementalDistance)
        End If

    End Sub
    ''' <summary>
    ''' Unlike the histogram options version, this does not set Input; it only wraps the given
    ''' options object in a parentless command.
    ''' </summary>
    Public Shared Function FromObject(ByVal obj As IncrementalDistanceOptions) As IncrementalDistanceOptionsCommand
        ' create storage command without parent
        ' we do not want the advanced dialog options to be saved until the command is executed
        Return New IncrementalDistanceOptionsCommand(Nothing, obj)

    End Function

    Private _stepSize As Double
    Private _distanceType As eIncrDistType
    Private _autoAngle As Boolean
    Private _HideBaseLines As Boolean
    Private _CalibratedStepSize As Boolean
    Private _angle As Double

    <CommandParameter()>
    Public Property StepSize() As Double
        Get
            Return _stepSize
        End Get
        Set(ByVal value As Double)
            ' Every setter in this class follows this pattern: store the value, then mark the
            ' property as set so it is applied later.
            _stepSize = value
            AddProp(Properties.StepSize)
        End Set
    End Property

    <CommandParameter()>
    Public Property DistanceType() As eIncrDistType
        Get
            Return _distanceType
        End Get
        Set(ByVal value As eIncrDistType)
            _distanceType = value
            AddProp(Properties.DistanceType)
        End Set
    End Property

    <CommandParameter()>
    Public Property AutoAngle() As Boolean
        Get
            Return _autoAngle
        End Get
        Set(ByVal value As Boolean)
            _autoAngle = value
            AddProp(Properties.AutoAngle)
        End Set
    End Property

    <CommandParameter()>
    Public Property HideBaseLines() As Boolean
        Get
            Return _HideBaseLines
        End Get
        Set(ByVal value As Boolean)
            _HideBaseLines = value
            AddProp(Properties.HideBaseLines)
        End Set
    End Property

    <CommandParameter()>
    Public Property CalibratedStepSize() As Boolean
        Get
            Return _CalibratedStepSize
        End Get
        Set(ByVal value As Boolean)
            _CalibratedStepSize = value
            AddProp(Properties.CalibratedStepSize)
        End Set
    End Property

    <CommandParameter()>
    Public Property Angle() As Double
        Get
            Return _angle
        End Get
        Set(ByVal value As Double)
            _angle = value
            AddProp(Properties.Angle)
        End Set
    End Property

End Class
