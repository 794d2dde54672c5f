' Assigns classes by splitting one measurement's values at BinRanges and naming the bins with
' ClassNames, with recording paused during the call. Measurement is recorded through its own
' recording string, while the other parameters use the default writer.
Imports QuavoFen.IQL.Application
Imports System.ComponentModel
Imports System.CodeDom.Compiler
Public Class SingleVariableClassifyCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    <CommandParameter()> Property Measurement As MeasEntry
    <CommandParameter()> Property BinRanges As Double()
    <CommandParameter()> Property ClassNames As String()

    Public Overrides Sub SaveParameterAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, ByVal p As PropertyDescriptor, Optional ByVal Flags As McCommand.RecordingFlags = McCommand.RecordingFlags.eNormal)
        If p.Name = "Measurement" Then
            ' Measurement is written one tab deeper than tabs, as an assignment from its recording
            ' string. It must not be Nothing when recording, since CreateRecordingString is called
            ' on it directly.
            Dim s = tabs & vbTab & String.Format("{0}.{1} = {2}", Me.InstanceName, p.Name, Me.Measurement.CreateRecordingString(Me))
            writer.WriteLine(s)
        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        Using New PauseRecording()
            m_md.ClassifyByMeasurement(Me.Measurement, Me.BinRanges, Me.ClassNames)
        End Using
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
