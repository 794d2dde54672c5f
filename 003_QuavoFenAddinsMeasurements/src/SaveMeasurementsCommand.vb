' Two commands that save measurement results, both built on OpenSaveMeasurementsCommand. Each
' constructor sets the dialog filter, the default extension and LoadElseSave = False. Each
' OnExecuted writes only when FileName is not empty, and always ends by calling the base
' OnExecuted. SaveMeasurementsCommand exports the measurements to an .iqm file. SaveTablesCommand
' writes the data grid and statistics grid through Globals.SaveTables, and OnPreviewExecuted looks
' up any grids the caller did not set.
Imports System.ComponentModel
Imports QuavoFen.IQL.Application

Public Class SaveMeasurementsCommand
    Inherits OpenSaveMeasurementsCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Filter = LocalString("Measurements file") & "(*.iqm)|*.iqm"
        Extension = "iqm"
        LoadElseSave = False
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        ' With an empty FileName nothing is exported, but the base OnExecuted is still called.
        If Not String.IsNullOrEmpty(FileName) Then
            m_md.ExportMeasurements(FileName)
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class


Public Class SaveTablesCommand
    Inherits OpenSaveMeasurementsCommand

    Public DataGrid, StatsGrid As Janus.Windows.GridEX.GridEX
    <CommandParameter()> Public Property UseStatistics() As Boolean = False
    <DefaultValue(False)> _
    <CommandParameter()> Public Property StatisticsOnly() As Boolean = False
    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Filter = LocalString("Tab-delimited text file") & "(*.txt)|*.txt|" & LocalString("Comma-delimited text file") & "(*.csv)|*.csv|Excel file(*.xls)|*.xls"
        Extension = "txt"
        InitialDirectory = Me.Application.Path(mcPathType.mcPathCapture)
        LoadElseSave = False
    End Sub

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnPreviewExecuted(commandSource, e)
        If e.Cancel Then Exit Sub
        ' Grids are looked up only when a needed grid is missing: the data grid unless
        ' StatisticsOnly is set, or the statistics grid when UseStatistics is set. A False result
        ' from GetTables cancels the command.
        If (DataGrid Is Nothing AndAlso Not StatisticsOnly) OrElse (UseStatistics AndAlso StatsGrid Is Nothing) Then
            If Not GetTables(DataGrid, StatsGrid, UseStatistics, StatisticsOnly) Then
                e.Cancel = True
            End If
        End If
        ' This runs even after a cancel. It ties UseStatistics to whether a statistics grid is
        ' actually present, so a request for statistics with no grid ends up False.
        UseStatistics = (Not StatsGrid Is Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If Not String.IsNullOrEmpty(FileName) Then
            Dim imdt As Boolean
            Dim separator As Char = Chr(9)
            ' Tab is the default, and only names ending in "csv" (any case) switch to comma. For
            ' example, "a.xls" and "a.txt" both get a tab separator at this point.
            If FileName.EndsWith("csv", StringComparison.CurrentCultureIgnoreCase) Then separator = ","c

            ' With grouping off, the table is wrapped in OnBeforeExport and OnAfterExport.
            ' Save errors are caught and reported so the after call always follows the before call.
            imdt = Not m_md.Options.TableOptions.EnableGrouping
            ' The table is fetched even when grouping is on, although it is only used when imdt is
            ' True.
            Dim dt As McMMDataTable = GetDataTable(True)
            If imdt Then dt.OnBeforeExport()
            Try
                Call Globals.SaveTables(FileName, DataGrid, StatsGrid, separator)
            Catch ex As Exception
                g_pApp.ShowError("Error in procedure OnExecuted of Class SaveTablesCommand", ex)
            End Try
            If imdt Then dt.OnAfterExport()
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
