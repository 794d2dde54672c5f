''' <summary>
''' Resolves a dye name to the McDye in Dyes with that name, taking the first match. A Nothing input
''' gives a Nothing output and marks the command not recordable. A name that is not found, or a
''' non-string input, throws ArgumentException.
''' </summary>
Public Class DefineDyeVarCommand
    Inherits QuavoFen.Commands.OneInputOneOutputCommand(Of Object, QuavoFen.IQL.Microscopy.Info.McDye)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Validation always passes, so a Nothing input reaches OnExecuted and is handled there.
    ''' </summary>
    Protected Overrides Function ValidateInput() As Boolean
        Return True
    End Function
    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        If Input.Value Is Nothing Then
            Output.Value = Nothing
            IsRecordable = False
        ElseIf TypeOf Input.Value Is String Then
            Dim nm As String = CStr(Input.Value)
            For Each dye As QuavoFen.IQL.Microscopy.Info.McDye In Dyes
                If dye.Name = nm Then
                    Output.Value = dye
                    Exit For
                End If
            Next
            If Output.Value Is Nothing Then
                Throw New ArgumentException(String.Format(My.Resources.Resources.DyeX0DoesnTExist, Input.Value))
            End If
        Else
            Throw New ArgumentException(String.Format(My.Resources.Resources.DyeX0DoesnTExist, ""))
        End If
        ' The base handler runs only after the output is resolved; a thrown exception skips it.
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
