' Defines two commands acting on manual measurements. SplitCommand splits regions of the current
' measurement data, and when ShouldBackup is set it then saves the last valid XML; its
' SaveUndoState handler pushes a labelled backup of the measurements. Tool activates a measurement
' tool on the shared manual-measurements object. It either assigns or toggles the tool, depending
' on whether the command arrived from a ButtonItem, and it strips an auto-trace bit from the
' requested tool value.
Imports Microsoft.VisualBasic
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports QuavoFen
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application

Public Class SplitCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing, "")
    End Sub

    Public Sub New(ByVal name As String)
        Me.New(Nothing, name)
    End Sub

    Public Sub New(ByVal parent As McCommand, Optional ByVal name As String = "")
        MyBase.New(parent, name)
        ' By default the split uses lines and applies to selected regions only.
        Me.UseLines = True
        Me.SelectedOnly = True
    End Sub

    <CommandParameter()> _
    Public Property UseLines() As Boolean
    <CommandParameter()> _
    Public Property SelectedOnly() As Boolean

#Region " Overrides "

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As System.EventArgs)
        ' Without measurement data, the base execution is skipped as well.
        If Me.m_md Is Nothing Then Exit Sub
        Me.m_md.SplitRegions(Me.UseLines, Me.SelectedOnly)
        If Me.ShouldBackup Then
            ' The XML is saved after SplitRegions, so it holds the split result.
            Me.m_md.SaveLastValidXML()
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub
#End Region

    Private Sub SplitCommand_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SaveUndoState
        ' The backup is labelled with the SplitObjects resource string.
        Me.m_md.PushBackupMeasurements(My.Resources.SplitObjects, False)
    End Sub

End Class

<CanMergeProperties()> _
Public Class Tool
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing, "")
    End Sub

    Public Sub New(ByVal name As String)
        Me.New(Nothing, name)
    End Sub

    Public Sub New(ByVal parent As McCommand, Optional ByVal name As String = "")
        MyBase.New(parent, name)
    End Sub

    <CommandParameter()> _
    Public Property Tool() As eMMTool
        Get
            Return _tool
        End Get
        Set(ByVal value As eMMTool)
            _tool = value
        End Set
    End Property
    Private _tool As eMMTool

    ''' <summary>
    ''' Toggle is not a command parameter; it is set from the command source during preview.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property Toggle() As Boolean
        Get
            Return _toggle
        End Get
        Set(ByVal value As Boolean)
            _toggle = value
        End Set
    End Property
    ''' <summary>
    ''' This starts False and becomes True in OnPreviewExecuted whenever the source is a ButtonItem.
    ''' Nothing in this class sets it back.
    ''' </summary>
    Private _toggle As Boolean = False

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As System.EventArgs)
        ' SelectRibbonTab is called only for interactive runs.
        If Me.IsInteractive Then
            SelectRibbonTab(Me)
        End If
        If Tool = eMMTool.SelectionTool Then
            ' In toggle mode the selection tool goes through the OnMeasurementsToolSelect handler;
            ' otherwise it is assigned directly as ActiveTool.
            If _toggle Then
                gManualMeasurements.OnMeasurementsToolSelect(commandSource, New System.EventArgs)
            Else
                gManualMeasurements.ActiveTool = McMeasurements.enumMMTools.mmtSelectionTool
            End If
        Else
            ' The IsAutoTrace bit is split off the Tool value. A value with that bit set gives
            ' autoTrace True, and myTool is the same value with the bit cleared.
            Dim autoTrace As Boolean = ((Tool And eMMTool.IsAutoTrace) <> 0)
            Dim myTool As McMeasurements.enumMMTools = Tool And (Not eMMTool.IsAutoTrace)

            If _toggle = True Then
                Dim restoreTool As Boolean = ((gManualMeasurements.ActiveTool = McMeasurements.enumMMTools.mmtPolygonalLine Or gManualMeasurements.ActiveTool = McMeasurements.enumMMTools.mmtPolygon) AndAlso (m_Options.AutoTrace = autoTrace = False))
                m_Options.AutoTrace = autoTrace
                gManualMeasurements.ToggleTool(myTool, restoreTool)
            Else
                m_Options.AutoTrace = autoTrace
                ' Outside toggle mode, ToggleTool always receives True as its second argument.
                gManualMeasurements.ToggleTool(myTool, True)
            End If
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnPreviewExecuted(commandSource, e)
        ' Any ButtonItem source switches this instance into toggle mode.
        Dim item As ButtonItem = TryCast(commandSource, ButtonItem)
        If Not item Is Nothing Then
            ' we got the command from a MeasurementsDropdown
            _toggle = True
        End If
    End Sub

End Class
