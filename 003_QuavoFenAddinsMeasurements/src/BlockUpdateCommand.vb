' Forwards DisableUpdate, which defaults to False, to m_md.BeginUpdateBlock, skipping the call
' when m_md is absent, then completes through the base class.
Imports QuavoFen.IQL.Application
Public Class BlockUpdateCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    <CommandParameter()> Public Property DisableUpdate As Boolean = False

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md Is Nothing Then Return
        m_md.BeginUpdateBlock(Me.DisableUpdate)
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
