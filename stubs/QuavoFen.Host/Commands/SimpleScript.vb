' Stand-in for the host's simple script: a command that other commands run under as their parent.
Namespace QuavoFen.Commands
    Public Class SimpleScript
        Inherits QuavoFen.IQL.Application.McCommandExtended

        ''' <summary>Whether the script's steps are kept for undo.</summary>
        Public Property SaveUndoSteps As Boolean = True
    End Class
End Namespace
