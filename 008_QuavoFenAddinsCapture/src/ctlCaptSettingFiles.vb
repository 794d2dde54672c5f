' Capture sub-panel that lists the *.icq settings files in the capture controls' settings
' directory and lets the user load, save, pick another directory or reset the path and file name.
' Init must run first, because it stores the capture controls object that every other method reads
' SettingsPath and SettingsFileName from. Each button changes that path or file name and then
' calls UpdateFileList, which rebuilds the list, checks the current file and calls the controls'
' UpdateSettingsFileList. Saving calls Serialize with True as its second argument, while loading
' and list clicks pass False.
Option Strict On
Option Explicit On

Imports System.IO

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Capture
<System.Runtime.InteropServices.Guid("6E940763-CEBE-4569-B486-780779A60BAA")> _
Public Class ctlCaptSettingFiles

    Inherits CaptureSubPanel

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
    End Sub

#Region "Local Member"


    Private WithEvents m_CaptControls As McAddInCaptureControls

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns False without storing anything when no device is given, and mcApplication and
    ''' bPreview are not used here. The controls object is stored before InitControls because
    ''' UpdateFileList reads its SettingsPath straight away.
    ''' </summary>
    Public Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCaptDevice As McCaptDevice, ByVal bPreview As Boolean) As Boolean
        If mcCaptDevice Is Nothing Then
            Return False
        End If
        m_CaptControls = mcCaptureAddIn

        InitControls()
        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the list before the base repaint, so the panel reflects the current SettingsPath
    ''' and SettingsFileName.
    ''' </summary>
    Public Overloads Overrides Sub Refresh()
        UpdateFileList()
        MyBase.Refresh()
    End Sub

#End Region ' Public Methods

#Region "Private Methods"

    Private Sub InitControls()

        UpdateFileList()
        SetSuperToolTip(btnChangeDir, My.Resources.SuperToolTips.sSettingsFileDir, Nothing, _
                        My.Resources.SuperToolTips.sSettingsFileDirInfo, Nothing)
        SetSuperToolTip(ItmPanelSettingsFiles, My.Resources.SuperToolTips.sSettingsFileList, Nothing, _
                        My.Resources.SuperToolTips.sSettingsFileListInfo, Nothing)

        SetSuperToolTip(btnReset, My.Resources.SuperToolTips.sResetDefault, Nothing, _
                        My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)
        SetSuperToolTip(btnLoadSettings, My.Resources.SuperToolTips.sSettingsFileLoad, Nothing, _
                        My.Resources.SuperToolTips.sSettingsFileLoadInfo, Nothing)
        SetSuperToolTip(btnSaveSettings, My.Resources.SuperToolTips.sSettingsFileSave, Nothing, _
                        My.Resources.SuperToolTips.sSettingsFileSaveInfo, Nothing)

        ' The grandparent control is cast to McCapturePanel, so this panel must sit two levels
        ' below one, or CType throws InvalidCastException.
        CType(Parent.Parent, McCapturePanel).bxSettingFiles.Text = My.Resources.Resources.sSettingsFiles
    End Sub

    ' Updates the file list in the panel
    Private Sub UpdateFileList()

        Dim sFileList(), sFile As String
        Dim iFileListIndex As Integer = 0
        Dim iButtonIndex As Integer = 0

        lblSettingsFilesPath.Text = m_CaptControls.SettingsPath
        superTooltip.SetSuperTooltip(lblSettingsFilesPath, _
                                     New DevComponents.DotNetBar.SuperTooltipInfo("", "", _
                                                                                m_CaptControls.SettingsPath, _
                                                                                Nothing, Nothing, _
                                                                                DevComponents.DotNetBar.eTooltipColor.Office2003))

        sFileList = IO.Directory.GetFiles(m_CaptControls.SettingsPath, "*.icq")

        ItmPanelSettingsFiles.Items.Clear()
        ' "*None*" always takes index 0, so file entries start at index 1, and iFileListIndex
        ' stays 0 when no file matches SettingsFileName.
        ItmPanelSettingsFiles.AddItem("*None*")
        iButtonIndex += 1

        For Each sFile In sFileList
            ' LastCapture.icq is hidden here (case-insensitive test) and is the file that "*None*"
            ' loads in the item click handler. For example, with A.icq, LastCapture.icq and B.icq
            ' and SettingsFileName "B.icq", the list is None=0, A=1, B=2, and index 2 is checked.
            If StrComp(Path.GetFileName(sFile), "LastCapture.icq", CompareMethod.Text) = 0 Then
                Continue For
            End If
            ItmPanelSettingsFiles.AddItem(Path.GetFileNameWithoutExtension(sFile))
            ' This match is case-sensitive, unlike the LastCapture test above.
            If Path.GetFileName(sFile) = m_CaptControls.SettingsFileName Then
                iFileListIndex = iButtonIndex
            End If
            iButtonIndex += 1
        Next
        ' Always true, because "*None*" was just added.
        If ItmPanelSettingsFiles.Items.Count > 0 Then
            CType(ItmPanelSettingsFiles.Items(iFileListIndex), DevComponents.DotNetBar.ButtonItem).Checked = True
        End If
        ItmPanelSettingsFiles.VerticalScroll.Value = iFileListIndex
        ItmPanelSettingsFiles.Invalidate()
        ItmPanelSettingsFiles.Update()

        ' Tells the controls object the list was rebuilt, after the panel items are in place.
        m_CaptControls.UpdateSettingsFileList()
    End Sub

    ' Saves a settings file
    Private Sub btnSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click

        Using sdlgSaveSettings As New SaveFileDialog
        Dim drMsg As DialogResult
        Dim sFileName As String

        sdlgSaveSettings.InitialDirectory = m_CaptControls.SettingsPath
        sdlgSaveSettings.AddExtension = True
        sdlgSaveSettings.DefaultExt = "icq"
        sdlgSaveSettings.Filter = "Capture Settings files (*.icq)|*.icq"
        sdlgSaveSettings.OverwritePrompt = True
        drMsg = sdlgSaveSettings.ShowDialog
        If drMsg = DialogResult.OK Then ' save new settings
            sFileName = sdlgSaveSettings.FileName
            ' Writes the current settings to the chosen file, with True as the second argument
            ' where loading passes False.
            m_CaptControls.Serialize(-1, True, sFileName, True)
            ' Path and name are stored after writing, so the rebuilt list switches to the save
            ' directory and checks the new file.
            m_CaptControls.SettingsPath = Path.GetDirectoryName(sFileName)
            m_CaptControls.SettingsFileName = Path.GetFileName(sFileName)

        End If
        End Using

        ' Runs even when the dialog is cancelled.
        UpdateFileList()
    End Sub

    'Loads a settings file
    Private Sub btnLoadSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadSettings.Click
        Using dlgLoadSettings As New OpenFileDialog
        Dim drMsg As DialogResult
        Dim sFileName As String

        dlgLoadSettings.InitialDirectory = m_CaptControls.SettingsPath
        ' The dialog opens on the current file.
        dlgLoadSettings.FileName = m_CaptControls.SettingsFileName
        dlgLoadSettings.AddExtension = True
        dlgLoadSettings.DefaultExt = "icq"
        dlgLoadSettings.Filter = "Capture Settings files (*.icq)|*.icq"
        drMsg = dlgLoadSettings.ShowDialog
        ' Loads the specified file
        If drMsg = DialogResult.OK Then
            sFileName = dlgLoadSettings.FileName
            m_CaptControls.Serialize(-1, False, sFileName, True)
            m_CaptControls.SettingsFileName = Path.GetFileName(dlgLoadSettings.FileName)
            m_CaptControls.SettingsPath = Path.GetDirectoryName(dlgLoadSettings.FileName)
            ' Here the list is rebuilt only on OK, unlike save and change-directory.
            UpdateFileList()
        End If
        End Using

    End Sub

    ' Connects the listed items to open their files
    Private Sub ItmPanelSettingsFiles_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItmPanelSettingsFiles.ItemClick
        Const LastCaptureFileName As String = "LastCapture" & ".icq"
        Dim lstSelectedItem As List(Of DevComponents.DotNetBar.BaseItem)
        Dim iItem As Integer
        Dim sFileName As String

        lstSelectedItem = ItmPanelSettingsFiles.SelectedItems
        ' Only the first selected item is used, and its index maps back to the item text, the file
        ' name without its extension.
        iItem = ItmPanelSettingsFiles.Items.IndexOf(lstSelectedItem(0))


        If ItmPanelSettingsFiles.Items(iItem).Text = "*None*" Then
            sFileName = Path.Combine(m_CaptControls.SettingsPath, LastCaptureFileName)
        Else
            ' The extension stripped for display is added back, and the file is looked for in the
            ' current SettingsPath.
            sFileName = Path.Combine(m_CaptControls.SettingsPath, ItmPanelSettingsFiles.Items(iItem).Text & ".icq")
        End If

        ' Unlike the load button, this leaves SettingsPath and SettingsFileName unchanged.
        m_CaptControls.Serialize(-1, False, sFileName, True)
    End Sub

    ' Selects another settings directory
    Private Sub btnChangeDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeDir.Click
        Using dlgChangeDir As New FolderBrowserDialog
        Dim drMsg As DialogResult

        dlgChangeDir.Description = "Select a folder for the settings files"
        dlgChangeDir.SelectedPath = m_CaptControls.SettingsPath
        dlgChangeDir.ShowNewFolderButton = True
        drMsg = dlgChangeDir.ShowDialog
        ' Sets the temp path for the file locations
        If drMsg = DialogResult.OK Then
            ' Cancel keeps the old path, but the list is still rebuilt below.
            m_CaptControls.SettingsPath = dlgChangeDir.SelectedPath
        End If
        End Using
        UpdateFileList() ' Updates the list
    End Sub

    ' Restore the default settings
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ' Reads each property with the True argument and writes the result back as the current
        ' value, path first and then file name. The list is then rebuilt from the new path, and
        ' the check moves to the file that matches the new name.
        m_CaptControls.SettingsPath = m_CaptControls.SettingsPath(True)
        m_CaptControls.SettingsFileName = m_CaptControls.SettingsFileName(True)
        UpdateFileList() ' Updates the list
    End Sub


#End Region ' Private Methods

End Class
