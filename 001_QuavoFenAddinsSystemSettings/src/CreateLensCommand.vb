''' <summary>
''' Creates a lens named Name in the Lenses collection, copies this command's properties onto it,
''' publishes it as Output and activates it through the add-in. FromLens builds a command already
''' filled from an existing lens, with every property marked to be set. Run(ByRef) runs the command
''' and hands back the created lens.
''' </summary>
Public Class CreateLensCommand
    Inherits McLensClassCommand

    Private _Output As QuavoFen.IQL.Application.McCommandOutputArgument(Of QuavoFen.IQL.Microscopy.Info.McLens)

    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As QuavoFen.IQL.Application.McCommand)
        Me.New(parent, Nothing)
    End Sub
    Public Sub New(ByVal parent As QuavoFen.IQL.Application.McCommand, ByVal lens As QuavoFen.IQL.Microscopy.Info.McLens)
        MyBase.New(parent, lens)
        Me.Output = New QuavoFen.IQL.Application.McCommandOutputArgument(Of QuavoFen.IQL.Microscopy.Info.McLens)(Me)
        Me.CanMergeProperties = False
    End Sub

    Public Property Output As QuavoFen.IQL.Application.McCommandOutputArgument(Of QuavoFen.IQL.Microscopy.Info.McLens)
        Get
            Return Me._Output
        End Get
        Set(ByVal value As QuavoFen.IQL.Application.McCommandOutputArgument(Of QuavoFen.IQL.Microscopy.Info.McLens))
            Me._Output = value
        End Set
    End Property

    Public Overridable Overloads Sub Run(ByRef output As QuavoFen.IQL.Microscopy.Info.McLens)

        OnRunning()

        Run()

        output = Me.Output.Value
    End Sub
    Public Shared Function FromLens(ByVal lens As QuavoFen.IQL.Microscopy.Info.McLens) As CreateLensCommand
        Dim cc As New CreateLensCommand(Nothing, lens)
        cc.Output.Value = lens
        ' Every member of McLensClassCommand.Properties is added to _propertiesToSet.
        cc._propertiesToSet.AddRange(System.Enum.GetValues(GetType(McLensClassCommand.Properties)))
        Return cc
    End Function
    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        ' A priority of None makes execution a no-op, and Output keeps its previous value.
        If Priority = QuavoFen.IQL.Application.TaskPriority.None Then
            Exit Sub
        End If
        ' An existing lens with the same name is removed first, so Add always creates a fresh
        ' lens. Creating a lens therefore replaces any earlier lens of that name.
        If Lenses(Name) IsNot Nothing Then
            Lenses.Remove(Name)
        End If
        Dim dd As QuavoFen.IQL.Microscopy.Info.McLens = Lenses.Add(Name)
        Me.ApplyProperties(dd)
        Output.Value = dd
        McSystemSettings.ThisAddin().OnActivateLens(dd)
    End Sub
End Class
