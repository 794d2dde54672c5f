' Commands that drive the measurement data table and its grid. DataTableOptionsCommand marks each
' property it sets through AddProp. When options are applied, the marked properties are pushed
' onto the live data table, which is held in _td only while ApplyProperties runs; without a table
' they go to the base handling. SetupGroupStatsCommand sets up group statistics on the table,
' creating it if needed. SortTableCommand replaces the grid's sort keys with one column and
' direction.
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Framework
Imports System.ComponentModel
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager
Imports Janus.Windows.GridEX


Public Class DataTableOptionsCommand
    Inherits MeasurementsOptionsCommand(Of DataTableOptionsCommand.Properties)

    ''' <summary>
    ''' One member per recordable table option, passed to AddProp by the matching setter and later
    ''' dispatched in ApplyProperty.
    ''' </summary>
    Public Enum Properties
        ShowStatistics
        ShowGroupStatistics
        EnableGrouping
        GroupingKeys
        TotalRowFunction
        CollapseGroups
        ShowStatisticsOnly
    End Enum

    Sub New()
        Me.New(Nothing, Nothing)
    End Sub
    Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent, obj)
        ' Without a source object, the command starts from the add-in's current table options.
        If obj Is Nothing Then Me.ReadFromObject(McMeasurements.ThisAddin.Options.TableOptions)

    End Sub

    ''' <summary>
    ''' Builds the command from the given options and targets the active document.
    ''' </summary>
    Shared Function FromObject(ByVal obj As DataTableOptions) As DataTableOptionsCommand
        Dim ret As New DataTableOptionsCommand(Nothing, obj)
        ret.Input.Value = ret.Application.ActiveDocument
        Return ret
    End Function


    Private _totalRowFunction As eAggregateFunction
    ''' <summary>
    ''' Total row aggregate function
    ''' </summary>
    <CommandParameter()> _
    Public Property TotalRowFunction() As eAggregateFunction
        Get
            Return _totalRowFunction
        End Get
        Set(ByVal value As eAggregateFunction)
            _totalRowFunction = value
            ' The property is marked with AddProp after the value is stored, which is what lets
            ' ApplyProperty pick it up.
            AddProp(Properties.TotalRowFunction)
        End Set
    End Property

    Private _collapseGroups As Boolean
    ''' <summary>
    ''' Collapse Groups
    ''' </summary>
    <CommandParameter()> _
    Public Property CollapseGroups() As Boolean
        Get
            Return _collapseGroups
        End Get
        Set(ByVal value As Boolean)
            _collapseGroups = value
            AddProp(Properties.CollapseGroups)
        End Set
    End Property

    Private _showStatistics As Boolean
    ''' <summary>
    ''' Show Statistics in a table
    ''' </summary>
    <CommandParameter()> _
    Public Property ShowStatistics() As Boolean
        Get
            Return _showStatistics
        End Get
        Set(ByVal value As Boolean)
            _showStatistics = value
            AddProp(Properties.ShowStatistics)
        End Set
    End Property


    Private _showStatisticsOnly As Boolean
    ''' <summary>
    ''' Show Statistics only in the table
    ''' </summary>
    <CommandParameter()> _
    Public Property ShowStatisticsOnly() As Boolean
        Get
            Return _showStatisticsOnly
        End Get
        Set(ByVal value As Boolean)
            _showStatisticsOnly = value
            AddProp(Properties.ShowStatisticsOnly)
        End Set
    End Property


    Private _showGroupStatistics As Boolean
    ''' <summary>
    ''' ShowGroupStatistics
    ''' </summary>
    <CommandParameter()> _
    Public Property ShowGroupStatistics() As Boolean
        Get
            Return _showGroupStatistics
        End Get
        Set(ByVal value As Boolean)
            _showGroupStatistics = value
            AddProp(Properties.ShowGroupStatistics)
        End Set
    End Property

    Private _enableGrouping As Boolean
    ''' <summary>
    ''' Group Statistics by
    ''' </summary>
    <CommandParameter()> _
    Public Property EnableGrouping() As Boolean
        Get
            Return _enableGrouping
        End Get
        Set(ByVal value As Boolean)
            _enableGrouping = value
            AddProp(Properties.EnableGrouping)
        End Set
    End Property

    Private _groupingKeys As String
    ''' <summary>
    ''' Grouping keys
    ''' </summary>
    <CommandParameter()> _
    Public Property GroupingKeys() As String
        Get
            Return _groupingKeys
        End Get
        Set(ByVal value As String)
            _groupingKeys = value
            AddProp(Properties.GroupingKeys)
        End Set
    End Property

    Dim _td As McMMDataTable
    ''' <summary>
    ''' Maps each marked property onto the matching call on the live table. ShowGroupStatistics is
    ''' not handled here, so it always goes to the base handling.
    ''' </summary>
    Protected Overrides Sub ApplyProperty(ByVal toObj As Object, ByVal prop As Properties)
        If Not _td Is Nothing Then
            With _td
                Select Case prop
                    Case Properties.ShowStatistics
                        .ShowStats = Me.ShowStatistics
                    Case Properties.ShowStatisticsOnly
                        .ShowStatsOnly = Me.ShowStatisticsOnly
                    Case Properties.EnableGrouping
                        .EnableGrouping = Me.EnableGrouping
                    Case Properties.GroupingKeys
                        .ActivateGroupingBy(Me.GroupingKeys)
                    Case Properties.TotalRowFunction
                        .SetTotalsAggregate(Me.TotalRowFunction)
                    Case Properties.CollapseGroups
                        .ShowCollapsedGroups(Me.CollapseGroups)
                    Case Else
                        MyBase.ApplyProperty(toObj, prop)
                End Select
            End With
        Else
            MyBase.ApplyProperty(toObj, prop)
        End If
    End Sub

    ''' <summary>
    ''' The table is fetched without creating it (False). Its current ShowGroupStatistics value is
    ''' captured before the base applies the new options. For example, if the table had False and
    ''' this command sets True, FillStats runs; if both are True, it does not.
    ''' </summary>
    Overrides Sub ApplyProperties(ByVal toObj As Object)
        _td = Me.GetDataTable(False)

        Dim ShowGroupStats As Boolean = False
        If Not _td Is Nothing Then
            ShowGroupStats = _td.TableOptions.ShowGroupStatistics
        End If

        MyBase.ApplyProperties(toObj)
        If Not _td Is Nothing Then
            If ShowGroupStatistics <> ShowGroupStats Then _td.FillStats()
        End If
        ' Cleared so that ApplyProperty called outside ApplyProperties falls back to the base
        ' handling.
        _td = Nothing
    End Sub

End Class


Public Class SetupGroupStatsCommand
    Inherits MeasurementsCommand
    Sub New()
        Me.New(Nothing)
    End Sub
    Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        Using New PauseRecording
            ' GetDataTable(True) creates the table if needed. Recording is paused while the group
            ' statistics are set up.
            GetDataTable(True).SetupGroupStats()
        End Using
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class

Public Class SortTableCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub
    Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub
    <CommandParameter()> Public Property Ascending() As Boolean = True
    <CommandParameter()> Public Property ColumnName() As String = ""

    ''' <summary>
    ''' Callers may set these grids directly. When DataGrid is left Nothing, OnPreviewExecuted fills
    ''' both grids through GetTables.
    ''' </summary>
    Public DataGrid As GridEX
    Public StatsGrid As GridEX
    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnPreviewExecuted(commandSource, e)
        ' Execution is cancelled when no grid was supplied and GetTables cannot provide one,
        ' because OnExecuted dereferences DataGrid.
        If Not e.Cancel AndAlso DataGrid Is Nothing AndAlso Not GetTables(DataGrid, StatsGrid, True, False) Then e.Cancel = True
    End Sub


    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        Dim mmtbl As McMMDataTable
        mmtbl = GetDataTable(True)

        Dim sks As GridEXSortKeyCollection = DataGrid.RootTable.SortKeys
        ' Existing sort keys are cleared first, so at most one column sorts the table. An unknown
        ' or empty ColumnName leaves the grid unsorted.
        sks.Clear()
        If DataGrid.RootTable.Columns.Contains(ColumnName) Then
            Dim GC As GridEXColumn = DataGrid.RootTable.Columns(ColumnName)
            ' The column's data is filled before it is added as a sort key, so the sort works on
            ' populated values.
            mmtbl.FillDataColumnEx(GC)
            sks.Add(GC).SortOrder = IIf(Ascending, Janus.Windows.GridEX.SortOrder.Ascending, Janus.Windows.GridEX.SortOrder.Descending)
        End If

        MyBase.OnExecuted(commandSource, e)
    End Sub


End Class
