' Applies edited lens properties to an existing lens as a script command, reusing the property
' storage and apply logic of McLensClassCommand. A lens is supplied through Input, by Run or by
' FromLens, and OnPreviewExecuted cancels when none is set. OnExecuted validates the lens
' variable, ensures the calibration variable exists, applies the marked properties and then
' notifies the add-in that the lens is active.
Imports QuavoFen.IQL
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
Public Class ModifyLens
    Inherits QuavoFen.Addins.SystemSettings.McLensClassCommand
#Region "Options"
    Public Sub New()
        MyClass.New(Nothing)

    End Sub
    ' Added for script binding New by McLens Types
    Public Sub New(ByVal parent As IQL.Application.McCommand)
        MyClass.New(parent, Nothing)
    End Sub

    Public Sub New(ByVal parent As IQL.Application.McCommand, ByVal lens As McLens)
        MyBase.New(parent, lens)
    End Sub

    Public Property Input() As IQL.Application.McCommandInputArgument(Of McLens) = New McCommandInputArgument(Of McLens)(Me, True)

    ''' <summary>
    ''' Assigns the lens and executes in one call, for use from scripts.
    ''' </summary>
    Public Overridable Overloads Sub Run(ByVal inputObject As Object)
        OnRunning()
        Input.Value = inputObject
        Me.Run()
    End Sub

    Public Shared Function FromLens(ByVal obj As McLens) As ModifyLens
        ' The lens goes both to the base constructor as its object and to Input, so both refer to
        ' the same lens.
        Dim cmd As ModifyLens = New ModifyLens(Nothing, obj)
        cmd.Input.Value = obj
        Return cmd
    End Function

#End Region
    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnPreviewExecuted(commandSource, e)
        If Input.Value Is Nothing Then e.Cancel = True : Exit Sub
    End Sub
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)

        If Me.Priority = TaskPriority.NoInterest Then Exit Sub
        If CheckLensVariable(Me.Application, Input.Value) = False Then Exit Sub
        'calibration variable must be defined before applying properties
        McSpatialCalibClassCommand.CheckSpCalVariable(Me.Application, Calibration)
        ApplyProperties(Input.Value)
        McSystemSettings.ThisAddin.OnActivateLens(Input.Value)
        MyBase.OnExecuted(commandSource, e)
    End Sub


End Class

End Namespace
