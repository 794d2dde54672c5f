' Carries the layout settings for sorted-object images as command parameters for
' BaseOptionsCommand. These cover background, gaps, image size, cell size and object orientation.
' When no source object is given, the constructor loads the current values from the add-in's
' SortedOptions through ReadFromObject. Each setter stores its value and passes the matching
' Properties member to AddProp, so the enum and the properties must stay paired one to one.
Imports Microsoft.VisualBasic
Imports DevComponents.DotNetBar
Imports DevComponents
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Overlays
Imports QuavoFen.IQL.Application
Imports System

Public Class SortedObjectsOptionsCommand

    Inherits BaseOptionsCommand(Of SortedObjectsOptionsCommand.Properties)

    ''' <summary>
    ''' There are thirteen members, one per property below. Each name matches its property, and each
    ''' setter passes exactly its own member.
    ''' </summary>
    Public Enum Properties

        BackgAuto
        BackgColor
        GapSizeX
        GapSizeY
        ImageWidthAuto
        ImageWidth
        ImageHeightAuto
        ImageHeight
        CellSizeAuto
        CellSizeFixed
        CellWidth
        CellHeight
        ObjectOrientation

    End Enum

    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent, obj)
        ' Only construction with obj Nothing reads from the add-in's current sorted options. That
        ' covers both shorter constructors. A caller-supplied obj is left to the base constructor
        ' alone.
        If obj Is Nothing Then
            Me.ReadFromObject(McMeasurements.ThisAddin.Options.SortedOptions)
        End If
    End Sub

    <CommandParameter()> _
      Public Property BackgAuto() As Boolean
        Get
            Return _backgAuto
        End Get
        Set(ByVal value As Boolean)
            _backgAuto = value
            ' AddProp runs after the field is stored, and even when the value is unchanged.
            Me.AddProp(Properties.BackgAuto)
        End Set
    End Property
    ''' <summary>
    ''' None of these fields has an initializer. Until ReadFromObject or a setter assigns them,
    ''' Booleans start False, Integers 0, the Color is its default structure value and the
    ''' orientation is its zero enum value.
    ''' </summary>
    Private _backgAuto As Boolean

    <CommandParameter()> _
     Public Property BackgColor() As System.Drawing.Color
        Get
            Return _backgColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _backgColor = value
            ' The color is stored as given, whether or not BackgAuto is set.
            Me.AddProp(Properties.BackgColor)
        End Set
    End Property
    Private _backgColor As System.Drawing.Color

    <CommandParameter()> _
    Public Property GapSizeX() As Integer
        Get
            Return _gapSizeX
        End Get
        Set(ByVal value As Integer)
            ' Horizontal and vertical gaps are separate values, each with its own Properties
            ' entry.
            _gapSizeX = value
            Me.AddProp(Properties.GapSizeX)
        End Set
    End Property
    Private _gapSizeX As Integer

    <CommandParameter()> _
    Public Property GapSizeY() As Integer
        Get
            Return _gapSizeY
        End Get
        Set(ByVal value As Integer)
            _gapSizeY = value
            Me.AddProp(Properties.GapSizeY)
        End Set
    End Property
    Private _gapSizeY As Integer

    <CommandParameter()> _
     Public Property ImageWidthAuto() As Boolean
        Get
            Return _imageWidthAuto
        End Get
        Set(ByVal value As Boolean)
            ' The Auto flags are stored independently of the sizes. Setting ImageWidthAuto does
            ' not change ImageWidth, and the reverse also holds.
            _imageWidthAuto = value
            Me.AddProp(Properties.ImageWidthAuto)
        End Set
    End Property
    Private _imageWidthAuto As Boolean

    <CommandParameter()> _
     Public Property ImageWidth() As Integer
        Get
            Return _imageWidth
        End Get
        Set(ByVal value As Integer)
            _imageWidth = value
            Me.AddProp(Properties.ImageWidth)
        End Set
    End Property
    Private _imageWidth As Integer

    <CommandParameter()> _
     Public Property ImageHeightAuto() As Boolean
        Get
            Return _imageHeightAuto
        End Get
        Set(ByVal value As Boolean)
            ' The height pair behaves like the width pair: flag and value are kept and reported
            ' separately.
            _imageHeightAuto = value
            Me.AddProp(Properties.ImageHeightAuto)
        End Set
    End Property
    Private _imageHeightAuto As Boolean

    <CommandParameter()> _
     Public Property ImageHeight() As Integer
        Get
            Return _imageHeight
        End Get
        Set(ByVal value As Integer)
            _imageHeight = value
            Me.AddProp(Properties.ImageHeight)
        End Set
    End Property
    Private _imageHeight As Integer

    <CommandParameter()> _
    Public Property CellSizeAuto() As Boolean
        Get
            Return _cellSizeAuto
        End Get
        Set(ByVal value As Boolean)
            ' CellSizeAuto and CellSizeFixed are two independent Booleans, and nothing here keeps
            ' them mutually exclusive.
            _cellSizeAuto = value
            Me.AddProp(Properties.CellSizeAuto)
        End Set
    End Property
    Private _cellSizeAuto As Boolean

    <CommandParameter()> _
    Public Property CellSizeFixed() As Boolean
        Get
            Return _cellSizeFixed
        End Get
        Set(ByVal value As Boolean)
            _cellSizeFixed = value
            Me.AddProp(Properties.CellSizeFixed)
        End Set
    End Property
    Private _cellSizeFixed As Boolean

    <CommandParameter()> _
    Public Property CellWidth() As Integer
        Get
            Return _cellWidth
        End Get
        Set(ByVal value As Integer)
            _cellWidth = value
            ' CellWidth and CellHeight are stored whatever the cell-size flags hold.
            Me.AddProp(Properties.CellWidth)
        End Set
    End Property
    Private _cellWidth As Integer

    <CommandParameter()> _
    Public Property CellHeight() As Integer
        Get
            Return _cellHeight
        End Get
        Set(ByVal value As Integer)
            _cellHeight = value
            Me.AddProp(Properties.CellHeight)
        End Set
    End Property
    Private _cellHeight As Integer

    <CommandParameter()> _
    Public Property ObjectOrientation() As SortedObjectImageOptions.eObjectOrientation
        Get
            Return _objectOrientation
        End Get
        Set(ByVal value As SortedObjectImageOptions.eObjectOrientation)
            ' The orientation uses the SortedObjectImageOptions enum directly, so its values pass
            ' through unchanged.
            _objectOrientation = value
            Me.AddProp(Properties.ObjectOrientation)
        End Set
    End Property
    Private _objectOrientation As SortedObjectImageOptions.eObjectOrientation

End Class
