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

        ''' <summary>Raised when Enabled changes, so that the items bound to the command follow it.</summary>
        Public Event EnabledChanged As System.EventHandler

        Private _enabled As Boolean = True
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                If _enabled = value Then Return
                _enabled = value
                RaiseEvent EnabledChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Raised when Text or Checked changes, so that the items bound to the command follow it.</summary>
        Public Event Changed As System.EventHandler

        Private _text As String = ""
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                If _text = value Then Return
                _text = value
                RaiseEvent Changed(Me, System.EventArgs.Empty)
            End Set
        End Property

        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                RaiseEvent Changed(Me, System.EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Gives another command the handlers of this command's Executed event (a clone runs the same handlers).</summary>
        Protected Sub CopyExecutedHandlersTo(ByVal other As Command)
            other.ExecutedEvent = ExecutedEvent
        End Sub

        ''' <summary>Raised before the command runs; a handler may cancel it.</summary>
        Public Event PreviewExecuted As System.ComponentModel.CancelEventHandler

        Protected Sub RaisePreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            RaiseEvent PreviewExecuted(sender, e)
        End Sub
    End Class

End Namespace
