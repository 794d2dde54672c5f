Imports QuavoFen.Commands.Gadgets

Partial Module modGlobals

    ''' <summary>
    ''' The open panel of a measurement gadget ("DataTable", "Histogram", "ObjectWindow",
    ''' "Options"); with bCreate it is opened when it is not. Nothing when it is closed.
    ''' </summary>
    Public Function GetMeasurementsObject(ByVal sName As String, ByVal bCreate As Boolean) As Object
        Dim cmdName As String = "Measure.Measurements.Gadgets." & sName
        If g_pApp Is Nothing OrElse Not g_pApp.Commands.Exists(cmdName) Then Return Nothing
        Dim gcmd As GadgetCommand = CType(g_pApp.Commands(cmdName).Instantiate, GadgetCommand)
        Dim ctrl As Object = g_pApp.Panels(gcmd.PanelName)
        If bCreate AndAlso ctrl Is Nothing Then
            gcmd.Execute()
            ctrl = g_pApp.Panels(gcmd.PanelName)
        End If
        Return ctrl
    End Function

    ''' <summary>Short names of the statistics, in McMMData.mcStatsTypes order.</summary>
    Public Function cLocStatsShort() As String()
        Return {LocalString("Mean"), LocalString("StDev"), LocalString("Min"), LocalString("Max"), LocalString("Range"),
                LocalString("Sum"), LocalString("IMin"), LocalString("IMax"), LocalString("N")}
    End Function

    ''' <summary>Full names of the statistics, in McMMData.mcStatsTypes order.</summary>
    Public Function cLocStatsFull() As String()
        Return {LocalString("Mean value"), LocalString("Standard deviation"), LocalString("Minimum"), LocalString("Maximum"),
                LocalString("Range (maximum - minimum)"), LocalString("Sum"), LocalString("Index of the minimum"),
                LocalString("Index of the maximum"), LocalString("Number of items")}
    End Function

End Module
