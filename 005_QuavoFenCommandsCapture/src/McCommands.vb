' Add-in entry point for the capture commands. It initializes capture and subscribes to the
' application's settings-import events on connection, unsubscribes on disconnection, and supplies
' the ribbon XML from resources. During an import, BeforeImportSettings offers the Capture
' category if the old private settings folder holds the last-capture file. ImportSettings then
' copies that file and the device list into the new folder and offers to open Programs and
' Features and the matching help topic.
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application
Imports Extensibility
Imports System.IO

Public Class McCommands
  Implements IDTExtensibility2, IRibbonExtensibility

  ''' <summary>
  ''' Both names are joined to folder paths with String.Concat, so the folder strings must already
  ''' end with a separator.
  ''' </summary>
  Private Const cPrivateSettingsFileName As String = "LastCapture.icqs"
  Private Const cCaptureDevices As String = "CaptureDevices.xml"

#Region "Connection Events"
  Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
  End Sub

  Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
  End Sub

  Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As Extensibility.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
    Common.InitializeCapture()
    AddHandler McApplication.ThisApplication.BeforeImportSettings, AddressOf BeforeImportSettings
    AddHandler McApplication.ThisApplication.ImportSettings, AddressOf ImportSettings
  End Sub

  Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
    RemoveHandler McApplication.ThisApplication.BeforeImportSettings, AddressOf BeforeImportSettings
    RemoveHandler McApplication.ThisApplication.ImportSettings, AddressOf ImportSettings
  End Sub

  Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
  End Sub

#End Region

#Region "Ribbon XML"
  Public Function GetCustomUI(ByVal [RibbonID] As String) As String Implements IRibbonExtensibility.GetCustomUI
    Return My.Resources.QuavoFen_Commands_Capture
  End Function
#End Region

#Region "ImportExportSettings"

  ''' <summary>
  ''' The category depends only on the last-capture file; a CaptureDevices.xml on its own does not
  ''' offer it.
  ''' </summary>
  Private Sub BeforeImportSettings(ByVal sender As Object, ByVal args As McApplication.ImportSettingsArgs)
    Dim strFileName As String = String.Concat(args.OldPath(mcPathType.mcPTPrivateSettings), cPrivateSettingsFileName)

    If My.Computer.FileSystem.FileExists(strFileName) Then
      args.Categories.Add(My.Resources.sCapture)
    End If
  End Sub

  ''' <summary>
  ''' Runs only when the Capture category is among the import's categories.
  ''' </summary>
  Private Sub ImportSettings(ByVal sender As Object, ByVal args As McApplication.ImportSettingsArgs)
    If args.Categories.Contains(My.Resources.sCapture) Then
      Dim strFileName As String
      Dim strRoot As String

      Try
        strFileName = String.Concat(args.OldPath(mcPathType.mcPTPrivateSettings), cPrivateSettingsFileName)
        If My.Computer.FileSystem.FileExists(strFileName) Then
          ' CopyFile overwrites a target that already exists. Because both copies share one Try,
          ' a failure here also skips the CaptureDevices.xml copy.
          My.Computer.FileSystem.CopyFile(strFileName, String.Concat(args.NewPath(mcPathType.mcPTPrivateSettings), cPrivateSettingsFileName), True)
        End If

        'Copy CaptureDevices.xml
        strFileName = String.Concat(args.OldPath(mcPathType.mcPTPrivateSettings), cCaptureDevices)
        If My.Computer.FileSystem.FileExists(strFileName) Then
          My.Computer.FileSystem.CopyFile(strFileName, String.Concat(args.NewPath(mcPathType.mcPTPrivateSettings), cCaptureDevices), True)
        End If
      Catch ex As Exception
        My.Application.Log.WriteException(ex)
      End Try


      ' The question is asked even if a copy failed. On Yes, control.exe is started from the
      ' Windows System32 folder to open Programs and Features, and then the capture-configuration
      ' help topic is shown.
      strRoot = String.Format(My.Resources.ConfigureCaptureInterfaceQuestion, McApplication.ThisApplication.Title)
      If (MessageBoxEx.Show(McApplication.ThisApplication.MainForm, strRoot, My.Resources.ConfigureCaptureInterface, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
        Dim strProgPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "System32\control.exe")
        System.Diagnostics.Process.Start(strProgPath, "/name Microsoft.ProgramsAndFeatures")

        McApplication.ThisApplication.ShowHelp("", Interop.mcHelpCommand.mcHelpContextId, CType(HelpContextIds.ConfigureCaptureInterface, QuavoFen.IQL.Application.HelpContextIds))
      End If
    End If
  End Sub


#End Region

End Class
