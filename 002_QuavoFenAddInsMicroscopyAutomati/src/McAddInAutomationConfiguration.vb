' Connects the microscopy automation configuration to the host application. The host loads it
' through IDTExtensibility2 and asks it for ribbon markup through IRibbonExtensibility. The five
' lifecycle callbacks do nothing, and the class keeps no state, so the order of those calls has no
' effect. What the add-in adds comes from the ribbon markup it returns.
Imports QuavoFen.IQL.Application

''' <summary>
''' Add-in of the microscopy automation configuration: its ribbon holds the hardware configuration
''' group, whose Configure button opens the configuration wizard.
''' </summary>
Public Class McAddInAutomationConfiguration
    Implements Extensibility.IDTExtensibility2
    Implements QuavoFen.IQL.Application.IRibbonExtensibility

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub

    ''' <summary>
    ''' Neither Application nor AddInInst is stored. Code that needs the host reaches it through
    ''' McApplication.ThisApplication, as ConfigureCommand does.
    ''' </summary>
    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As Extensibility.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
    End Sub

    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
    End Sub

    ''' <summary>
    ''' RibbonID is not used: every ribbon the host asks about gets the same markup,
    ''' My.Resources.Ribbon.
    ''' </summary>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements QuavoFen.IQL.Application.IRibbonExtensibility.GetCustomUI
        Return My.Resources.Ribbon
    End Function

End Class
