' Builds and runs the capture panel section that sets how captured images are saved: whether to
' save, whether to prompt for a name, the folder, the file format, the compression and the
' quality. InitCaptFileControls fills every control from the capture settings while m_bIgnoreUI is
' set, so the change handlers do not write the values straight back. The format list is checked
' against an image type built from the device's color-space and bit-depth attributes. Each user
' edit then writes one setting back, and a format change also reloads the compression list. Reset
' copies each default value into the current setting.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.ObjectManager
Imports System.Windows.Forms
Imports QuavoFen.Controls.Common
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.IO


Public Class ctlCaptFileOptions
Inherits CaptureSubPanel
#Region "File Definitions"
    ''' <summary>
    ''' Fallback extension: its list index is selected when the stored format is not in the list,
    ''' and LoadAndChooseCompressor uses "tif" when the selected text holds no extension.
    ''' </summary>
    Const c_sTif As String = "tif"
    ''' <summary>
    ''' Localized placeholder entry, added when a combo box would otherwise be empty.
    ''' </summary>
    Const c_sDefault As String = "Default"
#End Region
#Region "Private Variables"
    Private m_CaptControls As McAddInCaptureControls
    Private m_App As McApplication
    Private m_CaptDevice As McCaptDevice
    Private m_CaptAttrs As McCaptDevAttributes
    ''' <summary>
    ''' While True, the control change handlers return at once, so controls can be filled by code
    ''' without writing the same values back into the settings.
    ''' </summary>
    Private m_bIgnoreUI As Boolean
    ''' <summary>
    ''' When True, device attribute notifications are ignored and the controls are not rebuilt.
    ''' </summary>
    Private m_bIgnoreCaptAttrEvents As Boolean
    ''' <summary>
    ''' Attribute IDs used to index m_CaptAttrs when the default image type is built; both start at
    ''' -1.
    ''' </summary>
    Private m_ColorSpaceAttrID As mcCaptAttrIDs = -1
    Private m_BitsPerChanAttrID As mcCaptAttrIDs = -1
#End Region
#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        AddHandler Me.Disposed, AddressOf ctlCaptMainControl_Disposed
    End Sub
#End Region
#Region "Init Controls"
    ''' <summary>
    ''' Reloads every control from the capture settings; both Refresh and device attribute changes
    ''' call it, so it must be safe to run again on a filled panel.
    ''' </summary>
    Private Sub InitCaptFileControls()
        Dim sText As String

        'Title
        CType(CType(Parent.Parent, McCapturePanel).bxCaptFileOptions, DevComponents.DotNetBar.ButtonX).Text = My.Resources.sCaptFileOptions
        m_bIgnoreUI = True

        ' A False second argument reads the current setting; btnReset_Click passes True to read
        ' the value it restores.
        chkSaveToFile.Checked = m_CaptControls.CaptOption("AcquireFile", False)
        SetSuperToolTip(chkSaveToFile,
                        My.Resources.SuperToolTips.sSaveToFile, Nothing,
                        My.Resources.SuperToolTips.sSaveToFileInfo, Nothing)
        chkPromptFilename.Checked = m_CaptControls.CaptOption("PromptFilename", False)
        SetSuperToolTip(chkPromptFilename,
                        My.Resources.SuperToolTips.sPromptFilename, Nothing,
                        My.Resources.SuperToolTips.sPromptFilenameInfo, Nothing)
        lblFilePath.Text = m_CaptControls.FilePath(False)
        m_TooltipFilePath.SetToolTip(lblFilePath,
                                    m_CaptControls.FilePath(False))
        SetSuperToolTip(btnBrowse,
                        My.Resources.SuperToolTips.sSaveToFileBrowse, Nothing,
                        My.Resources.SuperToolTips.sSaveToFileBrowseInfo, Nothing)

        Dim sFileFormat As String = m_CaptControls.FileFormat(False)
        Dim iDefaultIndex As Integer
        Dim iNewIndex As Integer
        Dim iTifIndex As Integer
        iDefaultIndex = -1

        cmbFormat.Items.Clear()
        Dim Streamer As New McStream
        If Not Streamer Is Nothing Then
            Dim col As New Dictionary(Of String, String)
            ' Asks the application for every writable document format: each key is an extension
            ' filter and each value is the display name.
            McApplication.ThisApplication.Controllers.GetDocumentFormats("", IMcDocumentController.mcDocumentControllerMode.mcDocumentControllerModeWrite, col, Nothing)
            'save colection formaty exentionsy tag je ten fromaty bez exentiony
            Dim colLeft As New Specialized.StringCollection()
            Dim colRight As New Specialized.StringCollection()
            '--/--

            Dim key As String
            Dim formatName As String
            For Each key In col.Keys
                ' Only the first pattern of a multi-pattern key is kept, e.g. "*.tif;*.tiff" gives
                ' "*.tif", so colLeft and colRight stay parallel and are read together by index
                ' below.
                Dim keys As String() = key.Split(";"c)
                colLeft.Add(keys(0))

                If col.TryGetValue(key, formatName) Then
                    colRight.Add(formatName)
                Else
                    colRight.Add(My.Resources.sUnknown)
                End If
            Next

            Dim drawingObjectInterp As mcInterpretation = m_CaptAttrs(m_ColorSpaceAttrID).Value
            Dim Depth As mcBitsPerChannel = m_CaptAttrs(m_BitsPerChanAttrID).Value
            Dim DefImgType As New McImageType
            Dim NumChans As Integer

            ' RGB and BGR interpretations get 3 channels; every other interpretation is treated as
            ' a single channel.
            If drawingObjectInterp = mcInterpretation.McRGB Or drawingObjectInterp = mcInterpretation.McBGR Then
                NumChans = 3
            Else
                NumChans = 1
            End If
            ' This interleaved unsigned image type is what each format is tested against below.
            DefImgType.Initialize(mcOrganization.mcInterleaved, mcPixelDataType.mcuint, drawingObjectInterp,
                                  Depth, NumChans)

            If Not colLeft Is Nothing AndAlso Not colRight Is Nothing Then
                '1 najdem default
                Dim i As Integer = 0

                For Each iqlextension As String In colLeft
                    sText = colRight(i)
                    Dim sFileFormatExt As String = GetFormatFromExt(iqlextension)
                    Dim sDefinedFormat As String = Localized(m_App, sText) & " (" & iqlextension & ")"
                    Dim fmtOK As Boolean
                    Try
                        Streamer.Format = sFileFormatExt
                        ' A format that throws while being set or tested is treated as
                        ' unsupported. It is still listed, but drawn in dark red italics.
                        fmtOK = Streamer.SupportsImageType(DefImgType)
                    Catch ex As Exception
                        fmtOK = False
                    End Try
                    ' AVI and SEQ are left out of the list; every other format gets an item whose
                    ' Tag is its bare extension.
                    If 0 <> StrComp(sFileFormatExt, "AVI", vbTextCompare) Then
                        If 0 <> StrComp(sFileFormatExt, "SEQ", vbTextCompare) Then

                            Dim oItem As New DevComponents.Editors.ComboItem
                            oItem.Text = sDefinedFormat
                            oItem.Tag = sFileFormatExt
                            If Not fmtOK Then
                                oItem.FontStyle = FontStyle.Italic
                                oItem.ForeColor = Color.DarkRed
                            End If

                            iNewIndex = cmbFormat.Items.Add(oItem)
                            ' The first item whose extension matches the stored format becomes the
                            ' selection.
                            If iDefaultIndex < 0 AndAlso 0 = StrComp(sFileFormatExt, sFileFormat, vbTextCompare) Then iDefaultIndex = iNewIndex
                            ' Remembers where "tif" landed so it can be the fallback. iTifIndex
                            ' starts at 0, so with no tif entry the fallback is the first item.
                            If 0 = StrComp(sFileFormatExt, c_sTif, vbTextCompare) Then iTifIndex = iNewIndex
                            sFileFormatExt = Nothing
                            sDefinedFormat = Nothing
                        End If
                    End If
                    i = i + 1
                Next
            End If


        End If

        ' With no formats, the single placeholder keeps the combo box from being empty.
        If 0 = cmbFormat.Items.Count Then
            cmbFormat.Items.Add(Localized(m_App, c_sDefault))
        End If
        If iDefaultIndex < 0 Then iDefaultIndex = iTifIndex
        cmbFormat.SelectedIndex = iDefaultIndex
        SetSuperToolTip(cmbFormat,
                        My.Resources.SuperToolTips.sSaveToFileFormat, Nothing,
                        My.Resources.SuperToolTips.sSaveToFileFormatInfo, Nothing)

        ' Quality is limited to 1 to 100 before the stored value is assigned.
        McNNumUpDnQuality.Minimum = 1
        McNNumUpDnQuality.Maximum = 100
        McNNumUpDnQuality.Value = m_CaptControls.FileQuality(False)
        SetSuperToolTip(McNNumUpDnQuality,
                        My.Resources.SuperToolTips.sSaveToFileQuality, Nothing,
                        My.Resources.SuperToolTips.sSaveToFileQualityInfo, Nothing)

        ' The compression list depends on the format just selected, so it is loaded after that
        ' selection and while m_bIgnoreUI is still True.
        LoadAndChooseCompressor(iDefaultIndex, Streamer)
        SetSuperToolTip(cmbComp,
                        My.Resources.SuperToolTips.sSaveToFileCompression, Nothing,
                        My.Resources.SuperToolTips.sSaveToFileCompressionInfo, Nothing)
        m_bIgnoreUI = False

        SetSuperToolTip(btnReset, My.Resources.SuperToolTips.sResetDefault, Nothing, My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds the controls from the current settings before the base refresh repaints.
    ''' </summary>
    Public Overrides Sub Refresh()
        InitCaptFileControls()
        MyBase.Refresh()
    End Sub
#End Region
#Region "Compressor"
    ''' <summary>
    ''' Extracts the bare extension from a filter pattern. For "*.tif;*.tiff", "*." is at 1, so the
    ''' start is 3; ";" is at 6, so the length is 3 and the result is "tif". "*.jpg" gives "jpg".
    ''' Text without "*." gives "".
    ''' </summary>
    Private Function GetFormatFromExt(ByVal sExt As String) As String
        Dim iStartLetter As Integer
        Dim iLen As Integer

        iStartLetter = InStr(sExt, "*.") + 2
        If iStartLetter > 2 Then
            iLen = InStr(sExt, ";")
            If iLen <> 0 Then
                iLen = iLen - iStartLetter
                GetFormatFromExt = Mid$(sExt, iStartLetter, iLen)
            Else
                GetFormatFromExt = Mid$(sExt, iStartLetter)
            End If
        Else
            GetFormatFromExt = ""
        End If

    End Function
    ''' <summary>
    ''' Returns the application's translation of the text for this assembly, or the text unchanged
    ''' when there is no application object.
    ''' </summary>
    Private Function Localized(ByRef pIQApp As McApplication, ByRef sText As String) As String
        If Not pIQApp Is Nothing Then
            Localized = pIQApp.Localized(sText, My.Application.Info.AssemblyName)
        Else
            Localized = sText
        End If

    End Function
    ''' <summary>
    ''' Refills cmbComp with the compressions the selected format offers for the device's image
    ''' type, and selects the stored one. A stream is created when none is passed in.
    ''' </summary>
    Private Sub LoadAndChooseCompressor(ByVal cmbStorageFmtListIndex As Long, Optional ByRef pStreamer As McStream = Nothing)
        Dim enValue As mcscCompression
        Dim lIndex As Integer
        Dim inum As Integer
        Dim lNum As Integer
        Dim lDefault As Integer
        Dim lItemIndex As Integer
        Dim pImgType As McImageType
        Dim sFileFormatExt As String

        'Streaming info
        Dim sText As String = cmbFormat.Text
        ' The extension is parsed back out of the visible item text, not the item Tag.
        sFileFormatExt = GetFormatFromLBText(sText)
        ' Len compared with Nothing is a compare with 0, so an empty extension falls back to
        ' "tif".
        If Len(sFileFormatExt) = Nothing Then sFileFormatExt = "tif"

        'Enabling files with quality
        McNNumUpDnQuality.Enabled = 0 = StrComp(sFileFormatExt, "jpg", vbTextCompare) Or 0 = StrComp(sFileFormatExt, "jp2", vbTextCompare)
        If McNNumUpDnQuality.Enabled Then McNNumUpDnQuality.Value = m_CaptControls.FileQuality(False)

        If pStreamer Is Nothing Then
            pStreamer = New McStream
        End If
        If pStreamer Is Nothing Then Exit Sub

        pImgType = Nothing

        If Not m_CaptControls Is Nothing Then
            ' The device is looked up twice with -1 as the argument: once to test it and once to
            ' get its image type.
            If Not m_CaptControls.GetDevice(-1) Is Nothing Then
                pImgType = m_CaptControls.GetMcImageType(m_CaptControls.GetDevice(-1), True)
            End If
        End If

        enValue = m_CaptControls.FileCompression(False)

        'Get compression types and set default
        Dim vbVectorOfCompressions, vbVectorOfAvailableCompr, vbValue
        ' With no device image type, the RGB interpretation value is passed in its place.
        If pImgType Is Nothing Then
            vbValue = mcInterpretation.McRGB
        Else
            vbValue = pImgType
        End If
        vbVectorOfAvailableCompr = Nothing
        vbVectorOfCompressions = Nothing
        ' Returns the number of compressions and fills two parallel vectors: display names and
        ' compression codes.
        lNum = pStreamer.GetCompressionTypes(sFileFormatExt, mcfmFileMode.mcfmWrite,
                                             vbValue, vbVectorOfAvailableCompr, vbVectorOfCompressions)

        'Add available default
        If Not IsNothing(vbVectorOfCompressions) Then
            If Not IsNothing(vbVectorOfAvailableCompr) Then
                Dim pApp As McApplication
                Dim sCompressor As String
                Dim oItem As DevComponents.Editors.ComboItem

                pApp = m_App

                cmbComp.Items.Clear()
                ' The loop index equals the combo index because the list was just cleared, so
                ' lDefault can be used as SelectedIndex. When several codes match, the last one
                ' wins; with no match, lDefault stays 0 and the first item is selected.
                For lIndex = 0 To lNum - 1
                    sCompressor = vbVectorOfAvailableCompr(lIndex)
                    inum = vbVectorOfCompressions(lIndex)
                    oItem = New DevComponents.Editors.ComboItem
                    oItem.Text = Localized(pApp, sCompressor)
                    lItemIndex = cmbComp.Items.Add(oItem)
                    If lItemIndex >= 0 Then
                        cmbComp.Items.Item(lItemIndex).Tag = vbVectorOfCompressions(lIndex)
                        If vbVectorOfCompressions(lIndex) = enValue Then
                            lDefault = lIndex
                        End If
                    End If
                Next
            End If
        End If
        If 0 = cmbComp.Items.Count Then cmbComp.Items.Add(Localized(m_App, c_sDefault))
        If lDefault < 0 Then lDefault = 0
        cmbComp.SelectedIndex = lDefault
    End Sub
    ''' <summary>
    ''' Recovers the extension from an item text built as name &amp; " (" &amp; ext &amp; "). For
    ''' "TIFF (*.tif)", "(*." is at 6; Mid from 7 for 12-6-1=5 characters drops the closing
    ''' parenthesis and gives "*.tif", then "tif".
    ''' </summary>
    Private Function GetFormatFromLBText(ByVal sLBText As String) As String
        Dim lPos As Long
        lPos = InStr(1, sLBText, "(*.")
        If lPos <> 0 Then
            If lPos <= Len(sLBText) Then
                GetFormatFromLBText = GetFormatFromExt(Mid$(sLBText, lPos + 1, Len(sLBText) - lPos - 1))
            Else
                GetFormatFromLBText = ""
            End If
        Else
            GetFormatFromLBText = ""
        End If
    End Function
    '--/--
#End Region
#Region "File"
    ''' <summary>
    ''' The selected item's Tag holds the bare extension. After the compression list is rebuilt for
    ''' the new format, its selection is stored as well. Any failure here, for example a placeholder
    ''' item with no Tag, is swallowed.
    ''' </summary>
    Private Sub cmbFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFormat.SelectedIndexChanged
        If m_bIgnoreUI Then Exit Sub

        Try
            m_CaptControls.FileFormat(False) = cmbFormat.SelectedItem.Tag
            LoadAndChooseCompressor(cmbFormat.SelectedIndex)
            m_CaptControls.FileCompression(False) = cmbComp.SelectedItem.Tag
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the label text as the file path and keeps the path tooltip in step with it.
    ''' </summary>
    Private Sub lblFilePath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_bIgnoreUI Then Exit Sub

        Try
            m_CaptControls.FilePath(False) = lblFilePath.Text
            m_TooltipFilePath.SetToolTip(lblFilePath, lblFilePath.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If m_bIgnoreUI Then Exit Sub

        Try
            ' The dialog opens at the current path. If it is cancelled, that path is kept. Either
            ' way the path is given a trailing backslash, e.g. "D:\Capture" becomes "D:\Capture\".
            Using dlgFolder As New FolderBrowserDialog
            With dlgFolder
                .Description = My.Resources.sAcqFileFolderPath
                .SelectedPath = m_CaptControls.FilePath(False)
            End With

            Dim sSelPath As String = m_CaptControls.FilePath(False)
            Dim dlgRslt As DialogResult

            dlgFolder.ShowNewFolderButton = True
            dlgRslt = dlgFolder.ShowDialog()
            If dlgRslt = Windows.Forms.DialogResult.OK Then
                sSelPath = dlgFolder.SelectedPath
            End If
            If Not sSelPath.EndsWith("\") Then sSelPath = sSelPath & "\"

            m_CaptControls.FilePath(False) = sSelPath
            ' Guards the label update so the text-change handler does not store the path a second
            ' time.
            m_bIgnoreUI = True
            lblFilePath.Text = m_CaptControls.FilePath(False)
            m_TooltipFilePath.SetToolTip(lblFilePath, m_CaptControls.FilePath(False))
            m_bIgnoreUI = False
            End Using

        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmbComp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbComp.SelectedIndexChanged
        If m_bIgnoreUI Then Exit Sub

        Try
            m_CaptControls.FileCompression(False) = cmbComp.SelectedItem.Tag
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkSaveToFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveToFile.CheckedChanged
        If m_bIgnoreUI Then Exit Sub

        Try
            m_CaptControls.CaptOption("AcquireFile", False) = chkSaveToFile.Checked
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkPromptFilename_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPromptFilename.CheckedChanged
        If m_bIgnoreUI Then Exit Sub

        Try
            m_CaptControls.CaptOption("PromptFilename", False) = chkPromptFilename.Checked
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other handlers, there is no exception guard here around the settings write.
    ''' </summary>
    Private Sub McNNumUpDnQuality_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNNumUpDnQuality.ValueChanged
        If m_bIgnoreUI Then Exit Sub

        m_CaptControls.FileQuality(False) = McNNumUpDnQuality.Value
    End Sub

    ''' <summary>
    ''' m_bIgnoreUI is not set here, so each control change below also runs its own handler.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        m_CaptControls.CaptOption("AcquireFile", False) = m_CaptControls.CaptOption("AcquireFile", True)
        chkSaveToFile.Checked = m_CaptControls.CaptOption("AcquireFile", True)

        m_CaptControls.FilePath(False) = m_CaptControls.FilePath(True)
        lblFilePath.Text = m_CaptControls.FilePath(True)
        m_TooltipFilePath.SetToolTip(lblFilePath, m_CaptControls.FilePath(True))

        'Set File Extension
        Dim sFileFormat As String = m_CaptControls.FileFormat(True)
        Dim index As Integer = 0
        For Each oFmtItem As Object In cmbFormat.Items
            Dim chItem As DevComponents.Editors.ComboItem = TryCast(oFmtItem, DevComponents.Editors.ComboItem)
            If chItem IsNot Nothing AndAlso chItem.Tag = sFileFormat Then
                Exit For
            End If
            index = index + 1
        Next
        ' If the default format is not in the list, the first item is used.
        If index >= cmbFormat.Items.Count Then index = 0
        ' Selecting the format runs cmbFormat_SelectedIndexChanged, which stores the format and
        ' the old compression. The default compression and quality are therefore written
        ' afterwards so they take effect, and the compression list is reloaded to show them.
        cmbFormat.SelectedIndex = index

        'Set File Compression
        m_CaptControls.FileCompression(False) = m_CaptControls.FileCompression(True)
        'Set File Quality
        m_CaptControls.FileQuality(False) = m_CaptControls.FileQuality(True)
        LoadAndChooseCompressor(cmbFormat.SelectedIndex)

        '--/--
        m_CaptControls.CaptOption("PromptFilename", False) = m_CaptControls.CaptOption("PromptFilename", True)
        chkPromptFilename.Checked = m_CaptControls.CaptOption("PromptFilename", True)
    End Sub
#End Region
#Region "MCI3 events"
    ''' <summary>
    ''' Rebuilds the file controls when the color-space or bit-depth attribute of this panel's
    ''' device reports a matching change, because the support check on formats depends on them.
    ''' </summary>
    Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As QuavoFen.IQL.Capture.McCaptDevice, ByVal CaptAttribute As QuavoFen.IQL.Capture.McCaptDevAttribute, ByVal PropChanged As Integer)
        If m_bIgnoreCaptAttrEvents Then Exit Sub
        ' Five incoming change codes are replaced by the code of their counterpart, so each case
        ' below needs only one value.
        If PropChanged = 13261 Then
            PropChanged = 13213
        ElseIf PropChanged = 13252 Then
            PropChanged = 13201
        ElseIf PropChanged = 13259 Then
            PropChanged = 13211
        ElseIf PropChanged = 13263 Then
            PropChanged = 13217
        ElseIf PropChanged = 13255 Then
            PropChanged = 13207
        End If
        If CaptDevice Is m_CaptDevice Then
            If CaptAttribute.AttrID = m_ColorSpaceAttrID OrElse CaptAttribute.AttrID = m_BitsPerChanAttrID Then
                Select Case PropChanged
                    Case 13201, 13207, 13217
                        InitCaptFileControls()
                End Select
            End If
        End If
    End Sub
#End Region
#Region "Form Events"
    ''' <summary>
    ''' Drops the references to the capture settings and the application when the control is
    ''' disposed.
    ''' </summary>
    Private Sub ctlCaptFileOptions_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        m_CaptControls = Nothing
        m_App = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' Tooltip that shows the full file path on the path label.
    ''' </summary>
    Private m_TooltipFilePath As New ToolTip
End Class
