' Exports measurement data, and optionally statistics, to Excel through GridEXTablesToExcel under
' a caption built from the image window. Preview works as in the clipboard command: it finds
' missing grids via GetTables, cancels on failure, and sets UseStatistics to whether a statistics
' grid was found. Execution exports from one of two sources. It uses a DataSet freshly filled from
' the measurement data when styling applies, and the on-screen grids otherwise.
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports QuavoFen
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports System
Imports DevComponents.DotNetBar

Public Class SendToExcelCommand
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
        If (DataGrid Is Nothing AndAlso StatisticsOnly = False) OrElse (Me.UseStatistics AndAlso StatsGrid Is Nothing) Then
            If Me.GetTables(DataGrid, StatsGrid, Me.UseStatistics, StatisticsOnly) = False Then
                e.Cancel = True
            End If
        End If
        Me.UseStatistics = (Not StatsGrid Is Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As System.EventArgs)
        ' A data grid sorted on any key counts as selected, which rules out the hierarchy case.
        Dim bSelected As Boolean = (Not (Me.DataGrid Is Nothing) AndAlso Me.DataGrid.RootTable.SortKeys.Count > 0)
        Dim bHierarchy As Boolean = (Not bSelected AndAlso Not Me.m_md.Options.TableOptions.EnableGrouping)
        ' Style is used unless the table is a hierarchy and the saved ExportToExcel "Style"
        ' setting is off (its default is False). Example: with an unsorted grid, grouping off and
        ' the setting False, bHierarchy is True and bUseStyle is False, so the grids themselves
        ' are exported.
        Dim bUseStyle As Boolean = IIf(bHierarchy AndAlso Not Me.Application.Settings("Commands", "ExportToExcel").Get("Style", False), False, True)
        Dim title As String
        Dim win As McWindow = Me.Application.WindowsEx(m_md.Image)
        title = ""
        ' Without a matching window, the title stays empty.
        If Not win Is Nothing Then title = My.Resources.sDataTable & " " & win.Caption
        If bUseStyle Then
            ' The Using block disposes the PauseRecording even if Fill throws. FillRowData is True
            ' only around the Fill call.
            Using range As New PauseRecording(Nothing)
                Dim ds As New DataSet
                Me.m_md.FillRowData = True
                Me.m_md.Fill(ds)
                Me.m_md.FillRowData = False
                ' When only statistics are requested, the data table is passed as Nothing. The
                ' stats table is passed only when UseStatistics is True.
                GridEXTablesToExcel(CType(IIf(UseStatistics AndAlso StatisticsOnly, Nothing, ds.Tables("DataValues")), DataTable), CType(IIf(Me.UseStatistics, ds.Tables("StatsValues"), Nothing), DataTable), title)
            End Using
        Else
            ' This applies the same data/statistics selection to the grids instead of the DataSet
            ' tables.
            GridEXTablesToExcel(IIf(UseStatistics AndAlso StatisticsOnly, Nothing, Me.DataGrid), Me.StatsGrid, title)
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
