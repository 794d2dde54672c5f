' Holds edits for a lens as script-visible parameters and transfers them to or from lens objects,
' for use by lens commands such as ModifyLens. Each property setter stores its value and passes
' its Properties member to AddProp, and the base class calls ApplyProperty and ReadProperty for
' each property. Only ColorKey and Calibration are handled here; the rest fall through to the
' base. Calibration is not a lens field but an entry in the LensCals table for CameraName, and
' scripts record it as a reference to a spatial-calibration variable.
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Application
Imports System
Imports System.IO
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.Commands
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.Addins.SystemSettings.Commands
Imports System.Drawing
Imports QuavoFen.IQL

''' <summary>
''' McLens Scripting Interface Class
''' </summary>
''' <remarks></remarks>
<ThreadingBehavior(Behavior:=CType(1, ThreadAffinity))> _
Public Class McLensClassCommand
    Inherits BaseObjectCommand(Of McLensClassCommand.Properties)

    ''' <summary>
    ''' One member per editable property, named exactly like the property it stands for; AddProp and
    ''' the per-property overrides are keyed on these members.
    ''' </summary>
    Public Enum Properties
        Name
        Magnification
        NumericalAperture
        RefractiveIndex
        Medium
        Description
        Manufacturer
        PartNumber
        ColorKey
        Calibration
    End Enum

    Private Shared _tmpLens As McLens
    ''' <summary>
    ''' Selects which camera's lens-calibration table Calibration is read from and written to; it is
    ''' empty by default.
    ''' </summary>
    <CommandParameter()> <ComponentModel.DefaultValue("")> _
    Public Property CameraName As String = ""

    Private Shared Function TmpLens() As McLens
        If _tmpLens Is Nothing Then
            Dim lenses As McLenses = New McLensesClass
            _tmpLens = lenses.Add("temp")
        End If
        TmpLens = _tmpLens
    End Function

#Region "Constructors"
    Public Sub New()
        MyClass.New(Nothing, Nothing)
    End Sub

    Public Sub New(ByVal parent As IQL.Application.McCommand)
        MyClass.New(parent, Nothing)
    End Sub

    Public Sub New(ByVal parent As IQL.Application.McCommand, ByVal obj As Object)
        MyBase.New(parent, obj, "")
    End Sub
#End Region

    ''' <summary>
    ''' Shadows the base FromObject to return a lens-typed command wrapping obj, with no parent
    ''' command.
    ''' </summary>
    Public Shared Shadows Function FromObject(ByVal obj As McLens) As McLensClassCommand
        Return New McLensClassCommand(Nothing, obj)
    End Function

#Region "COMMAND PARAMETERS"

    <CommandParameter()> _
    Public Property Calibration As McSpatialCalib
        Get
            Return _calibration
        End Get
        Set(ByVal Value As McSpatialCalib)
            _calibration = Value
            ' Every setter in this region follows this pattern: store the value, then pass its
            ' Properties member to AddProp, which happens even when the same value is assigned
            ' again.
            Me.AddProp(Properties.Calibration)
        End Set
    End Property
    Private _calibration As McSpatialCalib

    <CommandParameter()> _
    Public Overloads Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
            Me.AddProp(Properties.Name)
        End Set
    End Property
    Private _name As String

    <CommandParameter()> _
    Public Overloads Property Magnification() As Double
        Get
            Return _magnification
        End Get
        Set(ByVal Value As Double)
            _magnification = Value
            Me.AddProp(Properties.Magnification)
        End Set
    End Property
    Private _magnification As Double

    <CommandParameter()> _
    Public Overloads Property NumericalAperture() As Double
        Get
            Return _numericalAperture
        End Get
        Set(ByVal Value As Double)
            _numericalAperture = Value
            Me.AddProp(Properties.NumericalAperture)
        End Set
    End Property
    Private _numericalAperture As Double


    <CommandParameter()> _
    Public Overloads Property RefractiveIndex() As Double
        Get
            Return _refractiveIndex
        End Get
        Set(ByVal Value As Double)
            _refractiveIndex = Value
            Me.AddProp(Properties.RefractiveIndex)
        End Set
    End Property
    Private _refractiveIndex As Double

    <CommandParameter()> _
    Public Overloads Property Medium() As String
        Get
            Return _medium
        End Get
        Set(ByVal Value As String)
            _medium = Value
            Me.AddProp(Properties.Medium)
        End Set
    End Property
    Private _medium As String


    <CommandParameter()> _
    Public Overloads Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
            Me.AddProp(Properties.Description)
        End Set
    End Property
    Private _description As String

    <CommandParameter()> _
    Public Overloads Property Manufacturer() As String
        Get
            Return _manufacturer
        End Get
        Set(ByVal Value As String)
            _manufacturer = Value
            Me.AddProp(Properties.Manufacturer)
        End Set
    End Property
    Private _manufacturer As String


    <CommandParameter()> _
    Public Overloads Property PartNumber() As String
        Get
            Return _partNumber
        End Get
        Set(ByVal Value As String)
            _partNumber = Value
            Me.AddProp(Properties.PartNumber)
        End Set
    End Property
    Private _partNumber As String

    <CommandParameter()> _
    Public Overloads Property ColorKey() As Color
        Get
            Return _colorKey
        End Get
        Set(ByVal Value As Color)
            _colorKey = Value
            Me.AddProp(Properties.ColorKey)
        End Set
    End Property
    Private _colorKey As Color
#End Region

    ''' <summary>
    ''' toObj is late-bound, so ColorKey is written as the OLE color integer from
    ''' ColorTranslator.ToOle; for example, Color.Red becomes 255, since OLE colors store red in the
    ''' low byte.
    ''' </summary>
    Protected Overrides Sub ApplyProperty(ByVal toObj As Object, ByVal prop As Properties)
        If prop = Properties.ColorKey Then
            ' code to set the property to toObj
            toObj.ColorKey = ColorTranslator.ToOle(ColorKey)
        ElseIf prop = Properties.Calibration Then
            ' The calibration is stored in the camera's lens-calibration table keyed by the lens,
            ' not on the lens object itself.
            LensCals(CameraName).SetCal(toObj, Calibration)
        Else
            MyBase.ApplyProperty(toObj, prop)
        End If
    End Sub

    Public Overrides Sub ReadProperty(ByVal fromObj As Object, ByVal prop As Properties)

        If prop = Properties.ColorKey Then
            ' code to read the property to fromObj
            ColorKey = ColorTranslator.FromOle(fromObj.ColorKey)
        ElseIf prop = Properties.Calibration Then
            ' Reads back through the same CameraName table; the CType requires fromObj to be an
            ' McLens, unlike the late-bound ColorKey path.
            Calibration = LensCals(CameraName).GetCal(CType(fromObj, McLens))
        Else
            MyBase.ReadProperty(fromObj, prop)
        End If
    End Sub

    ''' <summary>
    ''' Generates this command's syntax as a command line in a script
    ''' </summary>
    ''' <param name="writer">The script file to write data to</param>
    ''' <param name="tabs">Preceding tabs for formatting</param>
    ''' <param name="p">PropertyDescriptor for the property to output</param>
    ''' <param name="Flags">Options controllin how properties are written</param>
    ''' <remarks></remarks>
    Public Overrides Sub SaveParameterAsCode(ByVal writer As TextWriter, ByVal tabs As String, ByVal p As System.ComponentModel.PropertyDescriptor, Optional ByVal Flags As McCommand.RecordingFlags = 0)
        ' Calibration needs custom output because its value is an object, so it is written as a
        ' reference to a variable name. Example: with InstanceName lens1 and no calibration, the
        ' line is tabs, one more tab, then "lens1.Calibration = Nothing".
        If p.Name = "Calibration" Then
            Dim buf As String = tabs + vbTab
            If Calibration Is Nothing = True Then
                buf = buf + String.Format("{0}.{1} = Nothing", Me.InstanceName, p.Name)
            Else
                ' GetSpCalVariableName supplies the script variable for the calibration;
                ' ModifyLens calls CheckSpCalVariable for it before applying properties.
                buf = buf + String.Format("{0}.{1} = {2}", Me.InstanceName, p.Name, McSpatialCalibClassCommand.GetSpCalVariableName(Me.Application, Me.Calibration))
            End If
            writer.WriteLine(buf)
        Else : MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub


End Class
