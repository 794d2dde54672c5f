' Collapses or expands the group rows of one measurements grid, either the data grid or the
' statistics grid. Before running, the grids are looked up through GetTables if none were
' assigned, and the command is cancelled when that lookup fails. UseStatistics is then narrowed to
' the case where a statistics grid exists. Execution passes the chosen grid, with the Collapse and
' Recursive flags, to CollapseGroupRows.
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports QuavoFen
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application

Public Class CollapseExpandCommand
    Inherits MeasurementsCommand

    Public DataGrid As Janus.Windows.GridEX.GridEX
    Public StatsGrid As Janus.Windows.GridEX.GridEX

    Public Sub New()
        Me.New(Nothing)
    End Sub

    ''' <summary>
    ''' Defaults are collapse, recursive, data grid.
    ''' </summary>
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.UseStatistics = False
        Me.Collapse = True
        Me.Recursive = True
    End Sub

    <CommandParameter(), DefaultValue(False)> _
    Public Property UseStatistics() As Boolean
    <CommandParameter()> _
    Public Property Collapse() As Boolean
    <CommandParameter()> _
    Public Property Recursive() As Boolean

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnPreviewExecuted(commandSource, e)
        If e.Cancel Then Exit Sub
        ' Lookup happens only when DataGrid is unset, so a caller-assigned DataGrid with no
        ' StatsGrid turns UseStatistics off.
        If DataGrid Is Nothing Then
            If Me.GetTables(DataGrid, StatsGrid, Me.UseStatistics, False) = False Then
                e.Cancel = True
            End If
        End If
        ' UseStatistics is kept only when a statistics grid is actually present, so OnExecuted
        ' targets the statistics grid only when one was requested and exists.
        Me.UseStatistics = Me.UseStatistics AndAlso (Not StatsGrid Is Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As System.EventArgs)
        If (Not Me.UseStatistics) Then
            CollapseGroupRows(Me.DataGrid, Me.Collapse, Me.Recursive)
        Else
            CollapseGroupRows(Me.StatsGrid, Me.Collapse, Me.Recursive)
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
