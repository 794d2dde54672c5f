' Merges the selected sub-features of the measurement data into one new feature and returns a
' sub-feature of it as the command's output. Run sets the input, executes, and copies Output back
' unless the command is loading. OnExecuted does the merge, saves the last valid XML when a backup
' is wanted, and chooses which sub-feature to return. The undo label comes from a resource string.
Option Explicit On
Option Strict On

Imports QuavoFen.IQL.Application
Imports System.Runtime.InteropServices

Public Class MergeSelectedCommand
    Inherits MeasurementsCommand

    Public Sub New(parent As McCommand, Optional name As String = "")
        MyBase.New(parent, name)
    End Sub

    Sub New()
        Me.New(Nothing, "")
    End Sub

    Sub New(name As String)
        Me.New(Nothing, name)
    End Sub

    Public Property Output As New McCommandOutputArgument(Of Object)(Me)

    Public Overloads Sub Run(input As Object, ByRef output As Object)
        OnRunning()
        Me.Input.Value = input
        MyBase.Run() 'execute here because we want to set the output before executing sub-commands
        ' While loading, the caller's output variable is left untouched.
        If IsLoading Then Return
        output = Me.Output.Value
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        If m_md Is Nothing Then Return

        Dim newFeature As McMMFeature
        ' Starts at -1 and is handed to MergeSubFeatures. If it is still negative afterwards, the
        ' feature's MainSubFeature is returned instead of an indexed entry of AllSubFeatures.
        Dim mainSubIndex As Integer = -1
        newFeature = m_md.MergeSubFeatures("", mainSubIndex)

        ' A merge that yields Nothing skips the backup save and leaves Output unchanged.
        If Not newFeature Is Nothing Then
            If ShouldBackup Then m_md.SaveLastValidXML()
            If mainSubIndex >= 0 Then
                'return main subfeature
                Output.Value = newFeature.AllSubFeatures(mainSubIndex)
            Else
                'return main feature
                Output.Value = newFeature.MainSubFeature
            End If
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Private Sub AddDerivedMeasurementCommand_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SaveUndoState
        m_md.PushBackupMeasurements(My.Resources.MeasurementsMerged, False)
    End Sub
End Class
