' Applies a morphological operation (erode, dilate, open or close) to the selected sub-features of
' the measurement data. GrowOrShrinkSelectedCommand holds the operation in MorphoOperation and
' does all the work. The four subclasses differ only in the operation their constructor assigns.
' Run stores the input, executes, and returns the list of new features unless loading, and the
' undo entry's label is chosen from MorphoOperation.
Option Explicit On
Option Strict On

Imports QuavoFen.IQL.Application
Imports System.Collections.Generic
Imports System.Runtime.InteropServices

Public Class GrowOrShrinkSelectedCommand
    Inherits MeasurementsCommand

    ''' <summary>
    ''' Set by each subclass constructor after the base constructor has run; the base class itself
    ''' never assigns it.
    ''' </summary>
    Friend MorphoOperation As eMorphoOp

    Public Sub New(parent As McCommand, Optional name As String = "")
        MyBase.New(parent, name)
    End Sub

    Sub New()
        Me.New(Nothing, "")
    End Sub

    Sub New(name As String)
        Me.New(Nothing, name)
    End Sub

    Public Property Output As New McCommandOutputArgument(Of Object)(Me)

    ''' <summary>
    ''' If IsLoading is set after execution, output is not assigned, so the caller's variable keeps
    ''' its prior value.
    ''' </summary>
    Public Overloads Sub Run(input As Object, ByRef output As Object)
        OnRunning()
        Me.Input.Value = input
        MyBase.Run() 'execute here because we want to set the output before executing sub-commands
        If IsLoading Then Return
        output = Me.Output.Value
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        If m_md Is Nothing Then Return

        Dim newFeatures As List(Of McMMFeature)
        newFeatures = m_md.GrowOrShrinkSubFeatures(MorphoOperation, "")
        ' When the operation returns Nothing, the backup save is skipped and Output keeps its
        ' previous value.
        If Not newFeatures Is Nothing Then
            If ShouldBackup Then m_md.SaveLastValidXML()
            Output.Value = newFeatures
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Private Sub AddDerivedMeasurementCommand_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SaveUndoState
        Dim sName As String
        Select Case MorphoOperation
            Case eMorphoOp.Erode
                sName = My.Resources.ShrinkSelected
            Case eMorphoOp.Dilate
                sName = My.Resources.GrowSelected
            Case eMorphoOp.Open
                sName = My.Resources.OpenSelected
            ' Any value not matched above, not only Close, gets the close label.
            Case Else 'eMorphoOp.Close
                sName = My.Resources.CloseSelected
        End Select
        m_md.PushBackupMeasurements(sName, False)
    End Sub
End Class

Public Class GrowSelectedCommand
    Inherits GrowOrShrinkSelectedCommand

    Public Sub New(parent As McCommand, Optional name As String = "")
        MyBase.New(parent, name)
        ' Dilate is paired with the grow label in the undo handler; the sibling classes below set
        ' Erode, Open and Close the same way.
        MorphoOperation = eMorphoOp.Dilate
    End Sub

    Sub New()
        Me.New(Nothing, "")
    End Sub

    Sub New(name As String)
        Me.New(Nothing, name)
    End Sub
End Class

Public Class ShrinkSelectedCommand
    Inherits GrowOrShrinkSelectedCommand

    Public Sub New(parent As McCommand, Optional name As String = "")
        MyBase.New(parent, name)
        ' Erode is paired with the shrink label in the undo handler.
        MorphoOperation = eMorphoOp.Erode
    End Sub

    Sub New()
        Me.New(Nothing, "")
    End Sub

    Sub New(name As String)
        Me.New(Nothing, name)
    End Sub
End Class

Public Class MorphoOpenSelectedCommand
    Inherits GrowOrShrinkSelectedCommand

    Public Sub New(parent As McCommand, Optional name As String = "")
        MyBase.New(parent, name)
        MorphoOperation = eMorphoOp.Open
    End Sub

    Sub New()
        Me.New(Nothing, "")
    End Sub

    Sub New(name As String)
        Me.New(Nothing, name)
    End Sub
End Class

Public Class MorphoCloseSelectedCommand
    Inherits GrowOrShrinkSelectedCommand

    Public Sub New(parent As McCommand, Optional name As String = "")
        MyBase.New(parent, name)
        MorphoOperation = eMorphoOp.Close
    End Sub

    Sub New()
        Me.New(Nothing, "")
    End Sub

    Sub New(name As String)
        Me.New(Nothing, name)
    End Sub
End Class
