' Copies measurement grid contents to the clipboard as tab-separated text. Preview fills in
' missing grids through GetTables, cancelling if it fails, and sets UseStatistics from whether a
' statistics grid exists. Execution converts both grids with GridEXTablesToString. When grouping
' is disabled, the copy is bracketed by OnBeforeExport and OnAfterExport on the data table.
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports QuavoFen
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports System
Imports DevComponents.DotNetBar

Public Class SendToClipboardCommand
    Inherits MeasurementsCommand

    Public DataGrid As Janus.Windows.GridEX.GridEX
    Public StatsGrid As Janus.Windows.GridEX.GridEX

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.UseStatistics = False
        Me.StatisticsOnly = False
    End Sub

    <CommandParameter()> _
    Public Property UseStatistics() As Boolean
    <CommandParameter(), DefaultValue(False)> _
    Public Property StatisticsOnly() As Boolean

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnPreviewExecuted(commandSource, e)
        If e.Cancel Then Exit Sub
        ' Lookup runs when the data grid is needed but unset, or statistics are requested without
        ' a grid. For example, StatisticsOnly True with StatsGrid assigned skips it.
        If (DataGrid Is Nothing AndAlso StatisticsOnly = False) OrElse (Me.UseStatistics AndAlso StatsGrid Is Nothing) Then
            If Me.GetTables(DataGrid, StatsGrid, Me.UseStatistics, StatisticsOnly) = False Then
                e.Cancel = True
            End If
        End If
        ' This overwrites the requested value, so an existing StatsGrid turns UseStatistics on
        ' even if False was asked.
        Me.UseStatistics = (Not StatsGrid Is Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As System.EventArgs)
        Dim bHierarchy As Boolean = Not m_md.Options.TableOptions.EnableGrouping
        Dim dt As McMMDataTable = Me.GetDataTable(True)
        If bHierarchy Then dt.OnBeforeExport()
        ' Clipboard errors are caught and reported so OnAfterExport still runs and the
        ' command completes.
        Try
            Clipboard.SetDataObject(GridEXTablesToString(Me.DataGrid, Me.StatsGrid, vbTab))
        Catch ex As System.Exception
            g_pApp.ShowError("Error in procedure OnExecuted of Class SendToClipboardCommand", ex)
        End Try
        If bHierarchy Then dt.OnAfterExport()
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
