' Classifies objects by group on the data table returned by GetDataTable(True), passing Nothing as
' the argument, then completes through the base OnExecuted.
Imports QuavoFen.IQL.Application
Public Class ClassifyByGroupCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        GetDataTable(True).ClassifyObjectsByGroup(Nothing)
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
