' Groups the commands that move learning classification recipes between files, the current
' measurement data and one add-in-wide global recipe. Load and Save go through the file dialog
' handling of OpenSaveMeasurementsCommand and act only when a file name was chosen. Setting the
' global recipe and loading from it both pass the recipe through a temporary McSettings object:
' the source saves into it and the target loads from it.
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Commands.Image
Imports QuavoFen.Commands

Public Class LoadClassificationCommand
    Inherits OpenSaveMeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        ' The filter appends "(*.lcl)|*.lcl" to the localized label, so the dialog shows only .lcl
        ' files; LoadElseSave True selects the open variant.
        Me.Filter = My.Resources.LearningClassificationFiles + "(*.lcl)|*.lcl"
        Me.Extension = "lcl"
        Me.LoadElseSave = True
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As EventArgs)

        ' An empty or Nothing file name, as when the dialog is cancelled, skips the load but still
        ' runs the base OnExecuted.
        If Not String.IsNullOrEmpty(Me.FileName) Then
            m_md.LearningClassification.Load(FileName)
        End If

        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class

Public Class SaveClassificationCommand
    Inherits OpenSaveMeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.Filter = My.Resources.LearningClassificationFiles + "(*.lcl)|*.lcl"
        Me.Extension = "lcl"
        ' LoadElseSave False selects the save variant of the base dialog with the same .lcl
        ' filter.
        Me.LoadElseSave = False
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As EventArgs)

        If Not String.IsNullOrEmpty(Me.FileName) Then
            ' The recipe is regenerated from the current data before it is written, so the file
            ' reflects the current classification.
            m_md.LearningClassification.GenerateRecipe()
            m_md.LearningClassification.Save(FileName)
        End If

        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class

Public Class ApplyClassificationCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "Measure.LearningClassification.Apply")
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As EventArgs)
        m_md.LearningClassification.Apply()
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class

Public Class SetGlobalClassificationCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "Measure.LearningClassification.SetGlobal")
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As EventArgs)
        ' create a new learning classification recipe
        ' then save the current classification recipe to the recipe and load it to the current data
        McMeasurements.ThisAddin.GlobalLearningClassification = New LearningClassificationRecipe(Nothing)
        ' The settings object carries the recipe between instances: the current data saves into it
        ' and the new global recipe loads from it.
        Dim sett As New McSettings(Me.Application)
        m_md.LearningClassification.Save(sett)
        McMeasurements.ThisAddin.GlobalLearningClassification.Load(sett)

        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class

Public Class LoadGlobalClassificationCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "Measure.LearningClassification.LoadGlobal")
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As EventArgs)
        ' save the global classification recipe to settings
        ' then load it to the current data
        If McMeasurements.ThisAddin.GlobalLearningClassification IsNot Nothing Then
            Dim sett As New McSettings(Me.Application)
            McMeasurements.ThisAddin.GlobalLearningClassification.Save(sett)
            m_md.LearningClassification.Load(sett)
        End If

        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
