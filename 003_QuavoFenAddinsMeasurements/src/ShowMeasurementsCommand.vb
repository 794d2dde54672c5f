' Turns on the image overlay and shows the measurements chosen by Action, with FeatureClass passed
' alongside, on the current measurement data. It then refreshes the visibility state held by the
' shared manual-measurements object. When no measurement data is attached, nothing runs, including
' the base execution.
Imports Microsoft.VisualBasic
Imports DevComponents.DotNetBar
Imports QuavoFen
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Application
Imports System

<CanMergeProperties()> _
Public Class ShowMeasurementsCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing, "")
    End Sub

    Public Sub New(ByVal name As String)
        Me.New(Nothing, name)
    End Sub

    Public Sub New(ByVal parent As McCommand, Optional ByVal name As String = "")
        MyBase.New(parent, name)
        ' The defaults are smfShowAll and a FeatureClass of -1, and both are passed unchanged to
        ' ShowMeasurements.
        Me.Action = McMeasurements.enumShowMeasFlags.smfShowAll
        Me.FeatureClass = -1
    End Sub

    <CommandParameter()> _
    Public Property Action() As McMeasurements.enumShowMeasFlags
        Get
            Return _Action
        End Get
        Set(ByVal value As McMeasurements.enumShowMeasFlags)
            _Action = value
        End Set
    End Property
    Private _Action As McMeasurements.enumShowMeasFlags

    <CommandParameter()> _
    Public Property FeatureClass() As Integer
        Get
            Return _FeatureClass
        End Get
        Set(ByVal value As Integer)
            _FeatureClass = value
        End Set
    End Property
    Private _FeatureClass As Integer

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As System.EventArgs)
        ' This exits before MyBase.OnExecuted, so the base step is skipped too.
        If Me.m_md Is Nothing Then Exit Sub
        Me.m_md.ShowOverlay(True)
        Me.m_md.ShowMeasurements(Me.Action, Me.FeatureClass)
        ' The visibility state is refreshed only after the overlay and measurements have been
        ' updated.
        gManualMeasurements.ShowVisibilityState()
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
