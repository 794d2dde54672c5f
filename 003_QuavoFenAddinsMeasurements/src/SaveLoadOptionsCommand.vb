' Provides commands that load, save or reset measurement options. LoadSaveOptionsCommand holds the
' file dialog parameters and gets a file name in its preview step, before execution.
' OpenOptionsCommand and SaveOptionsCommand only set the .iqo filter, the extension and the
' direction flag, then apply the chosen file in OnExecuted. Each one uses the options of m_md when
' it is set and m_Options otherwise. After loading or resetting, the data windows and panel
' controls are refreshed.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports QuavoFen.IQL.Application
Imports System.Windows.Forms
Imports System.Drawing.Design

Public Class LoadSaveOptionsCommand
    Inherits MeasurementsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
        ' The dialog starts in the application's options folder, and subclasses set Filter,
        ' Extension and LoadElseSave after this base constructor runs.
        InitialDirectory = Application.Path(mcPathType.OptionsPath)
    End Sub

    Sub New()
        Me.New(Nothing)
    End Sub

    <CommandParameter(), Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property FileName As String = ""

    Public Property Filter As String = ""

    <CommandParameter()>
    Public Property FilterIndex As Integer = 1

    Public Property InitialDirectory As String = ""

    Public Property Extension As String = ""

    Public Property LoadElseSave As Boolean = True

    ''' <summary>
    ''' LoadElseSave tells the shared helper which direction the file is for, and OnPreviewExecuted
    ''' uses the result to decide whether to cancel execution.
    ''' </summary>
    Public Function GetFileName() As Boolean
        GetFileName = QuavoFen.Controls.Common.Vb.Common.GetFileName(FileName, Extension, Filter, FilterIndex, InitialDirectory, LoadElseSave, Application)
    End Function

    Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As CancelEventArgs)
        ' When this instance is in the application's command list, it targets the active document
        ' and clears FileName, so a file is always requested; otherwise a preset FileName is used
        ' as it is.
        If Application.Commands.Exists(Me) Then
            Input.Value = Application.ActiveDocument
            FileName = ""
        End If
        ' A False from GetFileName cancels only when no name was set; after the base preview,
        ' Cancel is forced to False, so a cancel set by the base is not kept.
        If String.IsNullOrEmpty(FileName) AndAlso Not GetFileName() Then
            e.Cancel = True
        Else
            MyBase.OnPreviewExecuted(commandSource, e)
            e.Cancel = False
        End If
    End Sub
End Class

Public Class OpenOptionsCommand
    Inherits LoadSaveOptionsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent)
        Filter = My.Resources.sMeasurementOptions & "(*.iqo)|*.iqo"
        Extension = "iqo"
        LoadElseSave = True
    End Sub

    Sub New()
        Me.New(Nothing)
    End Sub

    Public Overrides ReadOnly Property ConfigFiles As String()
        Get
            ' The chosen file is exposed as the command's only configuration file.
            Return {FileName}
        End Get
    End Property

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        If Not String.IsNullOrEmpty(FileName) Then
            Dim myOptions As McMMOptions
            If m_md Is Nothing Then
                myOptions = m_Options
            Else
                myOptions = m_md.Options
            End If
            ' Load runs inside a PauseRecording scope, which is disposed even if Load throws.
            Using New PauseRecording()
                myOptions.Load(FileName, m_md)
            End Using
            UpdateDataWindowsIfNecessary(myOptions, McMMData.enumSFDirtyFlags.sfdfFeaturesDisplay)
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls)
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class

Public Class SaveOptionsCommand
    Inherits LoadSaveOptionsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent)
        Filter = My.Resources.sMeasurementOptions & "(*.iqo)|*.iqo"
        Extension = "iqo"
        LoadElseSave = False
    End Sub

    Sub New()
        Me.New(Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        ' An empty FileName skips saving, but the base OnExecuted still runs.
        If Not String.IsNullOrEmpty(FileName) Then
            Dim myOptions As QuavoFen.Addins.Measurements.McMMOptions
            If m_md Is Nothing Then
                myOptions = m_Options
            Else
                myOptions = m_md.Options
            End If

            myOptions.Save(FileName)
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class

Public Class ResetOptionsCommand
    Inherits MeasurementsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Sub New()
        Me.New(Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        Dim sSettings = New McSettings(Application)
        ' Global settings are reloaded from a fresh McSettings with True; then windows and panels
        ' are refreshed and manual-measurement drawings are removed.
        McMeasurements.ThisAddin.LoadGlobalSettingsRaw(sSettings, True)

        UpdateDataWindowsIfNecessary(If(m_md Is Nothing, m_Options, m_md.Options), McMMData.enumSFDirtyFlags.sfdfFeaturesDisplay)
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls)
        gManualMeasurements.RemoveDrawObjects()
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
