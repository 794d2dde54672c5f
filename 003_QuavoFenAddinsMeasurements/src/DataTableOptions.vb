' Holds the display settings of a statistics and grouping grid and moves them to and from an
' McSettings store. Load reads each value with a fallback default and Save writes it back under
' the same key, so the two form a round trip. Some keys differ from the property names, for
' example ShowStatistics is stored as "ShowStats".
Imports Janus.Windows.GridEX
Public Class DataTableOptions

    Public Property ShowStatistics As Boolean = False
    Public Property ShowStatisticsOnly As Boolean = False

    Public Property ShowGroupStatistics As Boolean = False

    Public OldRowHeight As Boolean = True 'for backwards compatibility

    Public Property EnableGrouping As Boolean = False

    ''' <summary>
    ''' Uses the GridEX AggregateFunction enumeration, which is why the Janus import is needed; Load
    ''' falls back to AggregateFunction.None.
    ''' </summary>
    Public Property TotalRowFunction As AggregateFunction
    Public Property CollapseGroups As Boolean

    Public Property GroupingKeys As String

    ''' <summary>
    ''' Replaces every property with the stored value or the fallback given here. CollapseGroups
    ''' falls back to True here, while a new instance starts with False because the property has no
    ''' initializer.
    ''' </summary>
    Public Sub Load(ByVal MySettings As IQL.Application.McSettings)
        ShowStatistics = MySettings.Get("ShowStats", False)
        ShowStatisticsOnly = MySettings.Get("ShowStatsOnly", False)
        ShowGroupStatistics = MySettings.Get("ShowGroupStatistics", False)
        EnableGrouping = MySettings.Get("EnableGrouping", False)
        OldRowHeight = MySettings.Get("StatsPaneHeight", 40)
        GroupingKeys = MySettings.Get("GroupingKeys", "mAnyClassName")
        CollapseGroups = MySettings.Get("CollapseGroups", True)
        TotalRowFunction = MySettings.Get("TotalRowFunction", Janus.Windows.GridEX.AggregateFunction.None)
    End Sub
    ''' <summary>
    ''' Keys must match those read in Load; renaming a key on only one side breaks the round trip.
    ''' </summary>
    Public Sub Save(ByVal MySettings As IQL.Application.McSettings)
        MySettings.Set("ShowStats", ShowStatistics)
        MySettings.Set("ShowStatsOnly", ShowStatisticsOnly)
        MySettings.Set("ShowGroupStatistics", ShowGroupStatistics)
        MySettings.Set("EnableGrouping", EnableGrouping)
        MySettings.Set("StatsPaneHeight", OldRowHeight)
        MySettings.Set("GroupingKeys", GroupingKeys)
        MySettings.Set("CollapseGroups", CollapseGroups)
        MySettings.Set("TotalRowFunction", TotalRowFunction)
    End Sub
End Class
