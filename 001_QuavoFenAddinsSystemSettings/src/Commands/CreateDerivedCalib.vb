' Builds a spatial calibration for one lens by scaling the calibration that a camera's
' lens-calibration table holds for a second, base lens, using the ratio of their magnifications.
' Run and FromLens fill the two lens inputs. OnPreviewExecuted cancels unless both lenses are set
' and the base lens already has a calibration under CameraName. OnExecuted then creates the object
' through the application engine, copies units, origin and angle from the base, and publishes it
' in Output.
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Application
Imports System
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.Commands
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.Addins.SystemSettings.Commands

Namespace Commands
''' <summary>
''' McLens Scripting Interface Class
''' </summary>
''' <remarks></remarks>
Public Class CreateDerivedCalib
    Inherits McCommandExtended
    ''' <summary>
    ''' Script entry point: loads both inputs, runs the command through Run, and hands the created
    ''' calibration back through outCal.
    ''' </summary>
    Public Overridable Overloads Sub Run(ByVal inputLens As Object, ByVal baseLens As McLens, ByRef outCal As McSpatialCalib)
        OnRunning()
        Input.Value = inputLens
        Input2.Value = baseLens
        Me.Run()
        outCal = Output.Value
    End Sub


    ''' <summary>
    ''' Only prepares the inputs; the caller must still execute the returned command.
    ''' </summary>
    Public Shared Function FromLens(ByVal obj As McLens, ByVal baseLens As McLens) As CreateDerivedCalib
        Dim com As CreateDerivedCalib = New CreateDerivedCalib
        com.Input.Value = obj
        com.Input2.Value = baseLens
        Return com
    End Function

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        'Check for lens variables
        If Me.Priority = TaskPriority.NoInterest Then Exit Sub
        ' A False from either lens check stops execution before any calibration is created,
        ' leaving Output unset.
        If CheckLensVariable(Me.Application, Input.Value) = False Then Exit Sub
        If CheckLensVariable(Me.Application, Input2.Value) = False Then Exit Sub

        ' Execute the command code
        Dim baseCal As McSpatialCalib
        Dim lens As mclens = Input.Value
        Dim baseLens As mclens = Input2.Value

        Dim newName As String = CalibrationName
        ' The default name comes from the target lens: magnification 20 gives "20x " followed by
        ' the Derived resource text.
        If String.IsNullOrEmpty(newName) Then newName = lens.Magnification.ToString + "x " + My.Resources.Derived

        Dim newCalib As McSpatialCalib = Nothing
        baseCal = LensCals(CameraName).GetCal(baseLens)
        ' Create the calibration
        newCalib = Me.Application.Engine.CreateObject("McSpatialCalib")
        newCalib.Name = newName
        Dim magScale As Double = 1
        ' Scaling is skipped when either magnification is 0, which avoids division by zero;
        ' magScale then stays 1 and no pixel size is copied from the base.
        If lens.Magnification <> 0 And baseLens.Magnification <> 0 Then
            ' Example: a 20x target over a 10x base gives magScale 2, so a base pixel size of 0.5
            ' becomes 0.25; higher magnification means smaller pixels.
            magScale = lens.Magnification / baseLens.Magnification

            ' Adjust pixel size by Mag Scale
            newCalib.PixelSizeX = baseCal.PixelSizeX / magScale
            newCalib.PixelSizeY = baseCal.PixelSizeY / magScale
        End If

        ' Transfer units first.
        newCalib.Unit = baseCal.Unit
        ' UnitName and ConversionFactor are copied only for a user-defined unit, while the
        ' abbreviation is copied in every case.
        If baseCal.Unit = mcSpatialUnit.mcSpatialUnitUserDefined Then
            newCalib.UnitName = baseCal.UnitName
            newCalib.ConversionFactor = baseCal.ConversionFactor
        End If
        newCalib.UnitAbbrev = baseCal.UnitAbbrev

        ' Instrument Information
        newCalib.AngularOffset = baseCal.AngularOffset
        newCalib.PixelOriginX = baseCal.PixelOriginX
        newCalib.PixelOriginY = baseCal.PixelOriginY

        ' Flags
        newCalib.Flags = mccfCalibFlags.mccfID_PIXELSIZECAL
        MyBase.OnExecuted(commandSource, e)
        ' End of command execution code
        Output.Value = newCalib
    End Sub

    Public Sub New()
        MyClass.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As IQL.Application.McCommand)
        MyBase.New(parent, "")
    End Sub

    Public Property Input() As IQL.Application.McCommandInputArgument(Of McLens) = New McCommandInputArgument(Of McLens)(Me, True)

    Public Property Input2() As IQL.Application.McCommandInputArgument(Of McLens) = New McCommandInputArgument(Of McLens)(Me, True)

    Public Property Output() As IQL.Application.McCommandOutputArgument(Of McSpatialCalib) = New McCommandOutputArgument(Of McSpatialCalib)(Me)

    ' Base Class member overrides

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnPreviewExecuted(commandSource, e)
        If Input.Value Is Nothing Then e.Cancel = True : Exit Sub
        If Input2.Value Is Nothing Then e.Cancel = True : Exit Sub
        ' Cancels when CameraName's table has no calibration for the base lens, because OnExecuted
        ' reads that calibration's pixel sizes and units.
        If LensCals(CameraName).GetCal(Input2.Value) Is Nothing Then e.Cancel = True : Exit Sub
    End Sub

    <CommandParameter()> _
    Public Property CalibrationName() As String = ""

    <CommandParameter()> _
    <System.ComponentModel.DefaultValue("")> _
    Public Property CameraName As String = ""
End Class


End Namespace
