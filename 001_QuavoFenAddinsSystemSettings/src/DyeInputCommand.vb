' Base for commands that take a single McDye input and a CameraName parameter. It also provides
' the check that makes sure a dye exists as a variable in the active script before the dye is
' used.
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Microscopy.Info
Public Class DyeInputCommand
    Inherits OneInputCommand(Of McDye)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub


    ''' <summary>
    ''' The empty default selects the LensCals entry keyed by the empty string.
    ''' </summary>
    <System.ComponentModel.DefaultValueAttribute("")> _
    <CommandParameter()> _
    Public Property CameraName As String = ""
    Protected Overrides Function ValidateInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True when the dye is Nothing, when no script is active, or when the script already
    ''' holds the dye as a variable. Otherwise it runs DefineDyeVarCommand with the dye's name and
    ''' returns whether that produced a dye.
    ''' </summary>
    Public Shared Function CheckDyeVariable(ByVal app As McApplication, ByVal dye As McDye) As Boolean
        If dye Is Nothing Then
            Return True
        End If
        If app.ActiveScript IsNot Nothing Then
            Dim variable As McVariable = Nothing
            Dim vars As McVariables = app.ActiveScript.GetVariables(McCommand.VariableScope.All)
            variable = vars.Find(dye, GetType(McDye))
            vars = Nothing
            If variable Is Nothing Then
                Dim cc As New DefineDyeVarCommand
                cc.Input.Value = dye.Name
                cc.Execute()
                Return Not (cc.Output.Value Is Nothing)
            End If
        End If
        Return True
    End Function

End Class
