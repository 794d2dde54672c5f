' Clusters measurements into NumberOfClusters groups through m_md.AutoClassify, using the chosen
' linkage and distance methods, with recording paused. The Measurements parameter holds a new
' MeasCollection built from the assigned value. SaveParameterAsCode writes that collection into
' recorded code as a constructor line followed by one Add line per entry. All other parameters go
' to the default writer.
Imports QuavoFen.IQL.Application
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Public Class AutoClassifyCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    <CommandParameter()> Public Property NumberOfClusters As Integer = 2
    <CommandParameter()> Public Property LinkageMethod As eLinkageMethods = eLinkageMethods.eLMWardFunction
    <CommandParameter()> Public Property DistanceMethod As eDistanceMethods = eDistanceMethods.eDFSquaredEuclideanFunction

    Private _measurements As MeasCollection

    <CommandParameter()> Public Property Measurements As MeasCollection
        Get
            Return Me._measurements
        End Get

        Set(ByVal value As MeasCollection)
            ' Stores a new MeasCollection built from value rather than value itself.
            _measurements = New MeasCollection(value)
        End Set
    End Property

    Public Overrides Sub SaveParameterAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, ByVal p As PropertyDescriptor, Optional ByVal Flags As McCommand.RecordingFlags = McCommand.RecordingFlags.eNormal)
        If p.Name = "Measurements" Then
            ' An unset collection produces no recorded lines at all.
            If Me._measurements Is Nothing Then Return

            tabs &= vbTab
            writer.WriteLine(tabs & "{0}.{1} = New {2}()", Me.InstanceName, p.Name, GetType(MeasCollection).Name)

            For Each m In Me._measurements
                ' Example: with InstanceName cmd and two entries, three lines are written:
                ' cmd.Measurements = New MeasCollection() and two cmd.Measurements.Add(...) lines.
                ' The Add lines sit one tab deeper than the first.
                Dim s = tabs & vbTab & String.Format("{0}.{1}.Add({2})", Me.InstanceName, p.Name, m.CreateRecordingString(Me))
                writer.WriteLine(s)
            Next

        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        Using New PauseRecording()
            ' The last argument tells AutoClassify whether the command is running from a script.
            m_md.AutoClassify(Me.Measurements, Me.NumberOfClusters, Me.DistanceMethod, Me.LinkageMethod, Me.Script IsNot Nothing)
        End Using
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
