' Classifies measurements through the histogram returned by GetHistogram(True). When m_md is
' Nothing, the command exits without classifying and without calling the base OnExecuted.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Display.Overlays

Imports QuavoFen.Commands.Overlays
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Framework


Public Class HistogramClassifyCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub


    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md Is Nothing Then Exit Sub

        With GetHistogram(True)
            .ClassifyMeasurements()
        End With


        MyBase.OnExecuted(commandSource, e)

    End Sub


End Class
