' Stand-in for the host's Hardware.Objectives.SetPosition: turns the objective turret to a position.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Hardware.Objectives
    Public Class SetPosition
        Inherits McCommand

        ''' <summary>The turret position to turn to.</summary>
        Public Property Position As Integer

        ''' <summary>The position the turret stands at.</summary>
        Public Shared Property CurrentPosition As Integer

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            CurrentPosition = Position
        End Sub
    End Class
End Namespace
