' Adds a derived measurement of the type in MeasurementType through m_md and publishes what was
' created on Output. Before adding, the type is stored as the default relative-distance or center
' tool when it belongs to one of those groups. Run stores the input, runs the command through the
' base class and copies Output back. The SaveUndoState handler pushes a backup labelled with a
' localized text.
Imports QuavoFen.IQL.Application
Public Class AddDerivedMeasurementCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing, "")
    End Sub

    Public Sub New(ByVal name As String)
        Me.New(Nothing, name)
    End Sub

    Public Sub New(ByVal parent As McCommand, Optional ByVal name As String = "")
        MyBase.New(parent, name)
    End Sub

    Public Property Output As McCommandOutputArgument(Of Object) = New McCommandOutputArgument(Of Object)(Me)

    Public Overloads Sub Run(ByVal input As Object, _
                             ByRef output As Object)
        OnRunning()
        Me.Input.Value = input
        MyBase.Run()
        ' While IsLoading is set the method returns before assigning output, so the caller's
        ' variable keeps its previous value.
        If Me.IsLoading Then Return
        output = Me.Output.Value
    End Sub
    <CommandParameter()> Public Property MeasurementType As eDerivedMeas

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)

        If m_md Is Nothing Then Return

        If Me.MeasurementType = eDerivedMeas.DistBetweenCenters Or Me.MeasurementType = eDerivedMeas.MinDist Or Me.MeasurementType = eDerivedMeas.MaxDist Then
            m_md.Options.DefRelDistTool = Me.MeasurementType
        ElseIf Me.MeasurementType = eDerivedMeas.FirstPt Or Me.MeasurementType = eDerivedMeas.LastPt Or Me.MeasurementType = eDerivedMeas.CenterPt Then
            m_md.Options.DefCenterTool = Me.MeasurementType
        End If


        Dim L = m_md.AddDerivedMeasurement(Me.MeasurementType)
        ' The backup XML is saved only when at least one measurement was created and ShouldBackup
        ' is set.
        If L.Count > 0 AndAlso Me.ShouldBackup Then m_md.SaveLastValidXML()

        ' One result gives a single sub-feature, or its list of sub-features for Incremental. Zero
        ' or several results are gathered into a CollectionSf of main sub-features, so an empty
        ' result gives an empty collection.
        If L.Count = 1 Then
            If Me.MeasurementType = eDerivedMeas.Incremental Then
                Me.Output.Value = L(0).ListOfSubFeatures
                If m_md.Options.IncrementalDistance.HideBaseLines Then
                    ' The nested HideSelected command runs with recording paused.
                    Using New PauseRecording()
                        Me.Application.Commands("Measure.Measurements.HideSelected").Execute()
                    End Using
                End If
            Else
                Me.Output.Value = L(0).MainSubFeature
            End If

        Else
            Dim O = New McMMData.CollectionSf
            For Each F In L
                O.Add(F.MainSubFeature)
            Next
            Me.Output.Value = O
        End If

        MyBase.OnExecuted(commandSource, e)

    End Sub

    Private Sub AddDerivedMeasurementCommand_SaveUndoState(sender As Object, e As System.EventArgs) Handles MyBase.SaveUndoState
        m_md.PushBackupMeasurements(LocalString("Measurement created"))
    End Sub

End Class
