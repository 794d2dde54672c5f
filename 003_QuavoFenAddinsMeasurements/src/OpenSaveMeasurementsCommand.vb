' Loads measurement data from a file. OpenSaveMeasurementsCommand holds the file-dialog settings
' and, before execution, asks for a file name when none is set, cancelling the command if none is
' chosen. OpenMeasurementsCommand fixes the filter and extension, then loads either a manual tag
' file or a measurements file into m_md depending on the extension. An undo backup labelled as a
' load is pushed on SaveUndoState.
Option Explicit On
Option Strict On

Imports QuavoFen.IQL.Application
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports DevComponents.DotNetBar

Public Class OpenSaveMeasurementsCommand
    Inherits MeasurementsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
        ' The dialog's start folder defaults to the application's measurements path.
        InitialDirectory = Application.Path(mcPathType.MeasurementsPath)
    End Sub

    Sub New()
        Me.New(Nothing)
    End Sub

    <CommandParameter(), Editor(GetType(FileNameEditor), GetType(UITypeEditor))>
    Public Property FileName As String = ""

    Public Property Filter As String = ""

    <CommandParameter()>
    Public Property FilterIndex As Integer = 1

    Public Property InitialDirectory As String = ""

    Public Property Extension As String = ""

    Public Property LoadElseSave As Boolean = True

    Public Function GetFileName() As Boolean
        GetFileName = QuavoFen.Controls.Common.Vb.Common.GetFileName(FileName, Extension, Filter, FilterIndex, InitialDirectory, LoadElseSave, Application)
    End Function

    Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As CancelEventArgs)
        ' A preset FileName skips the dialog entirely; the base preview runs only when a name
        ' exists or GetFileName returns True.
        If String.IsNullOrEmpty(FileName) AndAlso Not GetFileName() Then
            e.Cancel = True
        Else
            MyBase.OnPreviewExecuted(commandSource, e)
        End If
    End Sub
End Class

Public Class OpenMeasurementsCommand
    Inherits OpenSaveMeasurementsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent)
        Filter = LocalString("Measurements file") & "(*.iqm;*.tag)|*.iqm;*.tag|Manual Tags(*.tag)|*.tag"
        Extension = "iqm"
        LoadElseSave = True
    End Sub

    Sub New()
        Me.New(Nothing)
    End Sub

    Public Overrides ReadOnly Property ConfigFiles As String()
        Get
            ' Reports the chosen file as the command's only configuration file.
            Return {FileName}
        End Get
    End Property

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        If Not String.IsNullOrEmpty(FileName) Then
            ' The comparison ignores case, so a file ending in .TAG also goes to LoadTagFile;
            ' every other extension, including .iqm, is imported.
            If System.IO.Path.GetExtension(FileName).ToLower = ".tag" Then
                m_md.LoadTagFile(FileName)
            Else
                m_md.ImportMeasurements(FileName)
            End If
            If ShouldBackup Then m_md.SaveLastValidXML()
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Private Sub OpenMeasurementsCommand_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SaveUndoState
        m_md.PushBackupMeasurements(LocalString("Measurements loaded"), False)
    End Sub
End Class
