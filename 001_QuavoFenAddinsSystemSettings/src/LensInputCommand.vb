' Base for commands that take a single McLens input and a CameraName parameter. It is marked for
' single-threaded-apartment execution, and its validation always passes.
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
Public Class LensInputCommand
    Inherits OneInputCommand(Of QuavoFen.IQL.Microscopy.Info.McLens)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
    End Sub


    <QuavoFen.IQL.Application.CommandParameter()> _
    <System.ComponentModel.DefaultValueAttribute("")> _
    Public Property CameraName As String = ""
    ''' <summary>
    ''' Always True, so a Nothing lens reaches OnExecuted, where subclasses treat it as "no lens".
    ''' </summary>
    Protected Overrides Function ValidateInput() As Boolean
        Return True
    End Function

End Class
