' Stand-in for Nevron.Chart.AxisValueAnchorMode: how an anchor on an axis value keeps inside the chart.
Namespace Nevron.Chart
    Public Enum AxisValueAnchorMode
        None
        Clip
        Float
    End Enum
End Namespace
