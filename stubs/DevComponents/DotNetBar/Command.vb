' Stand-in for DevComponents.DotNetBar.Command and ICommandSource: a command that items bind to and run.
Namespace DevComponents.DotNetBar

    Public Interface ICommandSource
        Property Command As Command
        Property CommandParameter As Object
    End Interface

    Public Class Command
        Inherits System.ComponentModel.Component

        Public Event Executed As System.EventHandler

        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Enabled As Boolean = True
        Public Property Checked As Boolean
        Public Property Image As System.Drawing.Image

        Public Sub Execute()
            Execute(Nothing)
        End Sub

        Public Overridable Sub Execute(ByVal commandSource As ICommandSource)
            RaiseEvent Executed(If(commandSource, CObj(Me)), System.EventArgs.Empty)
        End Sub

        ''' <summary>Raises Executed for a derived command that runs its own cycle.</summary>
        Protected Sub RaiseExecuted(ByVal sender As Object)
            RaiseEvent Executed(sender, System.EventArgs.Empty)
        End Sub
    End Class

End Namespace
