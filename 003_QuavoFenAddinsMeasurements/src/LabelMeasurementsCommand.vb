Imports QuavoFen.IQL.Application
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Engine

''' <summary>
''' Chooses which measurement labels the objects of one measurement type.
''' </summary>
Public Class LabelMeasurementsCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "Measure.ChooseLabeledMeasurements")
    End Sub

    ''' <summary>
    ''' Region is the type used when none is given.
    ''' </summary>
    <CommandParameter()>
    Public Property MeasurementType As MeasTypeIndex = MeasTypeIndex.mtiRegion

    Private _measurement As MeasEntry
    <CommandParameter()>
    Public Property Measurement As MeasEntry
        Get
            Return _measurement
        End Get
        Set(value As MeasEntry)
            ' Nothing is ignored and the previous measurement stays. A new MeasEntry is built
            ' from the combined name rather than keeping the caller's instance.
            If value IsNot Nothing Then
                _measurement = New MeasEntry(value.CombinedName)
            End If
        End Set
    End Property

    ''' <summary>
    ''' opt.Item(ind) must hold a MeasEntry, or DirectCast throws.
    ''' </summary>
    Public Shared Function FromObject(ByVal opt As McMMOptions, ByVal ind As MeasTypeIndex) As LabelMeasurementsCommand
        ' we do not want the advanced dialog options to be saved until the command is executed

        Dim cmd As New LabelMeasurementsCommand
        cmd.MeasurementType = ind

        ' set the current document as the input
        cmd.Input.Value = cmd.Application.ActiveDocument

        cmd.Measurement = DirectCast(opt(ind), MeasEntry)

        Return cmd

    End Function


    Public Overrides Sub SaveParameterAsCode(ByVal writer As IO.TextWriter, ByVal tabs As String, ByVal p As PropertyDescriptor, Optional ByVal Flags As RecordingFlags = RecordingFlags.None)
        ' we need to be careful with reading and writing the measurement parameter
        ' it's class derived from numerical property and we don't want to lose the measure unit
        If p.Name = "Measurement" Then
            Dim str1 As String = tabs + Chr(9) + String.Format("{0}.{1} = {2}", InstanceName, p.Name, Me.Measurement.CreateRecordingString(Me))
            writer.WriteLine(str1)
        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub
    ''' <summary>
    ''' Measurement must not be Nothing here, since its database name is read at once.
    ''' </summary>
    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As System.EventArgs)
        Dim App As IMcEngine3 = Me.Application
        With App
            Dim opt As McMMOptions = m_md.Options
            ' check to see that the measurement is valid for the measurement type
            If opt.AllMeasurements.ContainsKey(Me.Measurement.MeasDBName) Then
                Dim md As MeasDescriptor
                md = opt.AllMeasurements(Me.Measurement.MeasDBName)
                ' we have a masurement
                m_md.Options(Me.MeasurementType) = Me.Measurement
                ' don't know if all 3 flags are needed
                ' but we need to update the datawindows
                m_md.Options.SetDirtyOptions(McMMData.enumSFDirtyFlags.sfdfMeasurementsLabel)
                ' The labels flag is set on the options. The list and label-text flags are
                ' passed on so open data windows refresh.
                Dim DirtyFlags As McMMData.enumSFDirtyFlags
                DirtyFlags = McMMData.enumSFDirtyFlags.sfdfMeasurementsList
                DirtyFlags = DirtyFlags Or McMMData.enumSFDirtyFlags.sfdfLabelText
                UpdateDataWindowsIfNecessary(m_md.Options, DirtyFlags)

                MyBase.OnExecuted(commandSource, e)
                Exit Sub
            End If
        End With
        Me.Application.ShowError(String.Format("Measurement {0} cannot be set for type {1}",
                                               Me.Measurement.ToString,
                                               Me.MeasurementType.ToString))
        ' The base OnExecuted runs on the rejected path as well, so the command still
        ' completes.
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
