' Assigns the active class from m_md's options to the selected objects, doing nothing when m_md is
' absent, then finishes through the base OnExecuted.
Imports QuavoFen.IQL.Application
Public Class ApplyClassCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md Is Nothing Then Return
        m_md.SetClassToSelectedObjects(m_md.Options.ActiveClass)
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
