' Connects image handling to the host application. It acts as the document controller for images:
' it builds McImageDocument objects, picks viewer windows, supplies file-type filters and extra
' dialog controls for open and save, and loads images from one file or merges several files into
' one sequence. GetDocumentFormats fills _allExtensions and _allStreamOptions, which LoadDocument,
' PromptForFilename and ValidateOption read later. Compression and format options reach the stream
' only if save-mode formats were built first. _imageInCreation marks an image whose visibility
' this class is changing, so the visibility handler does not act on it. Further handlers keep the
' Image ribbon tab, undo depth and windows in step with the image collection.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports QuavoFen.IQL.Engine
Imports Microsoft.Win32
Imports Extensibility
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Operators
Imports DevComponents.DotNetBar
Imports System.ComponentModel

Public Class McImageController
    Implements IDTExtensibility2, IRibbonExtensibility, IMcDocumentController

    Public Shared ThisController As McImageController

#Region "Member Declarations"

    ''' <summary>
    ''' Host application. It is declared WithEvents so _application_SelectedDataChanged runs on
    ''' selection changes. Every dialog, setting, ribbon and window call in this class goes through
    ''' it.
    ''' </summary>
    Private WithEvents _application As McApplication
    Private WithEvents _images As McImages
    ''' <summary>
    ''' Created in GetCustomUI only when the application already reports Ready; otherwise it stays
    ''' Nothing.
    ''' </summary>
    Private m_mcImageStatusBar As McImageStatusBar

    ''' <summary>
    ''' Holds the image this class is making visible, for the duration of that call.
    ''' _images_PropertyChanged compares against it and skips its own active-image and window
    ''' handling for that image. Each setter clears it again in a Finally block.
    ''' </summary>
    Private _imageInCreation As McImage

    ''' <summary>
    ''' Per-format record of the save-dialog extras. It holds a compression combo box with its
    ''' matching id array, and one additional option reported by the stream: number, description,
    ''' value and GUI type, range, default, property id and its text box. GetDocumentFormats fills
    ''' it in save mode; PromptForFilename and ValidateOption read it.
    ''' </summary>
    Friend Class StreamOptionsDescriptor
        ''' <summary>
        ''' Filled first with every id from GetCompressionTypes, then replaced by only the ids whose
        ''' names were shown, so index i matches combo item i. Example: names A, B, C with B ignored
        ''' leave ids [idA, idC], and combo item 1 maps to idC.
        ''' </summary>
        Public CompressionIds() As Integer
        Public CompressionControl As Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogComboBox
        ''' <summary>
        ''' A negative value means the format has no additional option; every reader checks for a
        ''' value of zero or more before touching the option fields.
        ''' </summary>
        Public OptionNumber As Integer
        Public OptionDescription As String
        Public OptionValueType As Integer
        Public OptionGuiType As Integer
        Public OptionValueMin As Object
        Public OptionValueMax As Object
        Public OptionValueDefault As Object
        Public OptionPropertyId As Object
        Public OptionControl As Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogControl
    End Class

    ''' <summary>
    ''' Keyed by the format's first pattern without its leading two characters (for example "tif"
    ''' from "*.tif"). It is cleared and rebuilt on each Vista-style save-mode call to
    ''' GetDocumentFormats.
    ''' </summary>
    Private _allStreamOptions As New Dictionary(Of String, StreamOptionsDescriptor)
    ''' <summary>
    ''' Union of every "*.ext" pattern accepted for opening. It stays Nothing until the first
    ''' open-mode GetDocumentFormats call, and LoadDocument forces that call when it is still
    ''' Nothing.
    ''' </summary>
    Private _allExtensions As IEnumerable(Of String)

#End Region

#Region "IDTExtensibility2 Members"

    ''' <summary>
    ''' The add-in lifecycle callbacks do no work; the only setup this class performs is the status
    ''' bar creation in GetCustomUI.
    ''' </summary>
    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements IDTExtensibility2.OnBeginShutdown
    End Sub

    Public Sub OnDisconnection(ByVal RemoveMode As ext_DisconnectMode, ByRef custom As System.Array) Implements IDTExtensibility2.OnDisconnection
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements IDTExtensibility2.OnStartupComplete
    End Sub

#End Region

#Region "IRibbonExtensibility members"

    ''' <summary>
    ''' Returns the ribbon definition stored in the resources. The status bar is built here as a
    ''' side effect, but only when the application is already in the Ready state.
    ''' </summary>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements IRibbonExtensibility.GetCustomUI

        If McApplication.ThisApplication.State = McApplication.ObjectState.mc_appState_Ready Then
            Me.m_mcImageStatusBar = New McImageStatusBar(McApplication.ThisApplication)
        End If

        Return My.Resources.Ribbon
    End Function

    ''' <summary>
    ''' Looks up any resource object by name; ResourceManager.GetObject yields Nothing for an
    ''' unknown name.
    ''' </summary>
    Function GetImage(ByVal image As String) As Object
        Return My.Resources.ResourceManager.GetObject(image)
    End Function

#End Region

#Region "IMcDocumentController Members"

    ''' <summary>
    ''' A view is produced when the document is an McImageDocument or the requested view name is in
    ''' viewclasses. McSlicerView and McSlicerViewND are not in that list, so they are built only
    ''' for image documents. Any unmatched name falls through to Nothing.
    ''' </summary>
    Public Function CreateDocumentView(ByVal Document As IMcDocument, Optional ByVal view As String = "") As IMcDocumentView Implements IMcDocumentController.CreateDocumentView
        Dim viewclasses() As String = {"McSeqView", "McImageView", "McImageView3D", "McWindow3D", "McImageViewND", _
            "McWindowND", "McSurfacePlotView", "SurfaceplotDlg", "McGalleryView"}
        If (TypeOf (Document) Is McImageDocument) OrElse viewclasses.Contains(view) Then

            ' With no view requested and a multi-frame image, GetDefaultViewer is given the view
            ' name before the Select runs. An empty name that is still empty afterwards maps to
            ' McSeqView, the same as for a single-frame image.
            If view = "" Then
                Dim _hasMultipleFrames As Boolean = False
                If TypeOf (Document.Data) Is McImage Then
                    Dim img As McImage = Document.Data
                    _hasMultipleFrames = img.FrameCount > 1
                End If

                If _hasMultipleFrames Then
                    Globals.GetDefaultViewer(view)
                End If
            End If

            ' Several names are aliases for the same window: McImageView3D/McWindow3D,
            ' McImageViewND/McWindowND and McSurfacePlotView/SurfaceplotDlg. McSlicerViewND builds
            ' the same N-dimensional window as McImageViewND.
            Select Case view

                Case "", "McSeqView"
                    Return New McSeqView(Me._application, Document, McSeqView.SeqViewerType.SingleView, 1, Nothing, Nothing)

                Case "McImageView"
                    Return New McImageView(Me._application, Document)

                Case "McSlicerView"
                    Return New McSlicerView(Me._application, Document)

                Case "McSlicerViewND"
                    Return Globals.CreateMcWindowND(Me._application, Document, Nothing, True)

                Case "McImageView3D", "McWindow3D"
                    Return Globals.CreateMcWindow3D(Me._application, Document, Nothing, True)

                Case "McImageViewND", "McWindowND"
                    Return Globals.CreateMcWindowND(Me._application, Document, Nothing, True)

                Case "McSurfacePlotView", "SurfaceplotDlg"
                    Return New QuavoFen.Viewers.Surfaceplot.SurfaceplotDlg(Me._application, Document)

                Case "McGalleryView"
                    Return New McGalleryView(Me._application, Document)

            End Select
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Fills formats (filter pattern list to display name) and, when given, controls (pattern list
    ''' to extra dialog controls). Nothing, "", "McImage" or an McImage proceed; any other string or
    ''' object returns with both dictionaries untouched. Open mode also rebuilds _allExtensions and
    ''' adds an "all image files" entry. Save mode in the Vista-style dialog rebuilds
    ''' _allStreamOptions.
    ''' </summary>
    Public Sub GetDocumentFormats(ByVal typeNameOrObject As Object, ByVal mode As IMcDocumentController.mcDocumentControllerMode, ByRef formats As System.Collections.Generic.Dictionary(Of String, String), ByRef controls As System.Collections.Generic.Dictionary(Of String, Object)) Implements IMcDocumentController.GetDocumentFormats
        If typeNameOrObject IsNot Nothing Then
            If TypeOf typeNameOrObject Is String Then
                If (typeNameOrObject <> "") AndAlso (typeNameOrObject <> "McImage") Then Return
            ElseIf Not TypeOf typeNameOrObject Is McImage Then
                Return
            End If
        End If

        Dim numFormats As Integer
        Dim formatNames As Object
        Dim formatExtensions As Object

        ' The stream is used only to query the formats the engine supports.
        Dim imageStream As McStream = ImagesOperators.File(Me._application.Engine.Images)

        formatExtensions = Nothing
        formatNames = Nothing
        numFormats = 0
        ' Only a real McImage gets formats filtered for compatibility with that image, in read or
        ' write mode. A type name or Nothing lists all readable formats, whatever the mode.
        If TypeOf (typeNameOrObject) Is McImage Then
            If (mode = IMcDocumentController.mcDocumentControllerMode.mc_document_open) Then
                numFormats = imageStream.GetCompatibleFileFormats(mcfmFileMode.mc_fm_read, typeNameOrObject, 0, formatExtensions, formatNames)
            Else
                numFormats = imageStream.GetCompatibleFileFormats(mcfmFileMode.mc_fm_write, typeNameOrObject, 0, formatExtensions, formatNames)
            End If
        Else
            numFormats = imageStream.GetAllFileFormats(mcfmFileMode.mc_fm_read, formatExtensions, formatNames)
        End If

        ' allFormats maps display name to its pattern list, sorted by name. allExtensions maps the
        ' first pattern to the name. Example: a name with "*.tif;*.tiff" gives allFormats(name) =
        ' "*.tif;*.tiff" and allExtensions("*.tif") = name. A repeated name keeps its first entry.
        Dim allFormats As New SortedDictionary(Of String, String)
        Dim allExtensions As New Dictionary(Of String, String)
        For i As Integer = 0 To numFormats - 1
            If Not allFormats.ContainsKey(formatNames(i)) Then
                allFormats.Add(formatNames(i), formatExtensions(i))
                allExtensions.Add(formatExtensions(i).Split(";")(0), formatNames(i))
            End If
        Next

        ' Blocked formats come from the ReadBlock or WriteBlock setting as a "|"-separated list of
        ' first patterns, for example "*.aaa|*.bbb". An empty setting leaves allReadAbleArr
        ' Nothing, so every format is accepted.
        Dim allReadAbleExts As String = ""
        If mode = IMcDocumentController.mcDocumentControllerMode.mc_document_open Then
            allReadAbleExts = _application.Settings("File", "Formats").Get("ReadBlock", allReadAbleExts)
        Else
            allReadAbleExts = _application.Settings("File", "Formats").Get("WriteBlock", allReadAbleExts)
        End If
        Dim allReadAbleArr() As String = Nothing
        If Not String.IsNullOrEmpty(allReadAbleExts) Then
            allReadAbleArr = allReadAbleExts.Split("|"c)
        End If

        If mode = IMcDocumentController.mcDocumentControllerMode.mc_document_open Then
            Dim imageOpenControl As New McImageOpenControl()
            ' Rebuilt from scratch on every open-mode call, so it always reflects the current
            ' block list.
            _allExtensions = New List(Of String)

            For Each ext As String In allExtensions.Keys
                Dim accept As Boolean = True
                If Not allReadAbleArr Is Nothing Then
                    ' An exact match of the first pattern against a block entry hides the whole
                    ' format.
                    accept = Array.IndexOf(allReadAbleArr, ext) < 0
                End If
                If accept Then

                    Dim formatName As String = allExtensions(ext)
                    Dim formatExtension As String = allFormats(formatName)
                    Try
                        ' Union removes duplicates, so a pattern shared by two formats appears
                        ' once in the combined filter.
                        _allExtensions = _allExtensions.Union(formatExtension.Split(";"c))
                    Catch ex As Exception
                        My.Application.Log.WriteException(ex)
                    End Try
                    If Not formats.ContainsKey(formatExtension) Then
                        formats.Add(formatExtension, formatName)
                    End If
                    If (Not controls Is Nothing) AndAlso Not controls.ContainsKey(formatExtension) Then
                        ' In the classic dialog every filter shares the same McImageOpenControl
                        ' instance. In the Vista-style dialog no per-filter controls are added;
                        ' only the "*.*" entry below carries controls.
                        If Not _application.FileDialogs.VistaEnabled Then
                            controls.Add(formatExtension, imageOpenControl)
                        End If
                    End If
                End If

            Next

            ' Finds the filter key with the most patterns. GetUpperBound is count minus one, so
            ' "*.a;*.b;*.c;*.d" gives 3. formats may already hold entries from the caller, so this
            ' key can contribute patterns not in _allExtensions.
            Dim longestFilterName As String = ""
            Dim longestFilterNameSize As Integer = 0
            For Each filterKey As String In formats.Keys
                Dim extensions() As String = filterKey.Split(";"c)
                If longestFilterNameSize < extensions.GetUpperBound(0) Then
                    longestFilterNameSize = extensions.GetUpperBound(0)
                    longestFilterName = filterKey
                End If
            Next

            ' Only a filter with more than three patterns is merged into the combined entry;
            ' otherwise the combined entry lists just the accepted formats' patterns.
            If longestFilterNameSize > 2 Then
                formats.Add(String.Join(";", _allExtensions.Union(longestFilterName.Split(";"c))), My.Resources.AllImageFiles)
            Else
                formats.Add(String.Join(";", _allExtensions), My.Resources.AllImageFiles)
            End If

            ' The "*.*" key carries controls that apply to the whole dialog rather than to one
            ' format.
            If (Not controls Is Nothing) AndAlso Not controls.ContainsKey("*.*") Then
                If Not _application.FileDialogs.VistaEnabled Then
                    controls.Add("*.*", imageOpenControl)
                Else
                    ' Directories are added as places only when they exist on disk, so a missing
                    ' macros or images folder is silently skipped.
                    Dim fileDlg As Microsoft.WindowsAPICodePack.Dialogs.CommonFileDialog = DirectCast(_application.FileDialogs.GetOpenFileDialog(False), Microsoft.WindowsAPICodePack.Dialogs.CommonFileDialog)
                    If My.Computer.FileSystem.DirectoryExists(_application.Path(mcPathType.mcPTMacros)) Then
                        fileDlg.AddPlace(_application.Path(mcPathType.mcPTMacros), Microsoft.WindowsAPICodePack.Shell.FileDialogAddPlaceLocation.Top)
                    End If
                    If My.Computer.FileSystem.DirectoryExists(_application.Path(mcPathType.mcPTImages)) Then
                        fileDlg.AddPlace(_application.Path(mcPathType.mcPTImages), Microsoft.WindowsAPICodePack.Shell.FileDialogAddPlaceLocation.Top)
                    End If

                    ' This check box is added hidden and before the visible ones.
                    Dim workAroundCheck As New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogCheckBox("Workaround")
                    workAroundCheck.Visible = False
                    fileDlg.Controls.Add(workAroundCheck)

                    Dim openBestFitCheck As New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogCheckBox(My.Resources.OpenBestFit)
                    fileDlg.Controls.Add(openBestFitCheck)
                    ' Both check boxes start from the FileOpen settings that LoadDocument reads:
                    ' BestFitMode defaults to True and OpenAsSequence to False. Their handlers
                    ' write changes back at once, so a choice made in the dialog takes effect for
                    ' the load that follows.
                    openBestFitCheck.IsChecked = _application.Settings("Application", "FileOpen").Get("BestFitMode", True)
                    AddHandler openBestFitCheck.CheckedChanged, AddressOf OpenBestFitCheckChanged

                    Dim openAsSequenceCheck As New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogCheckBox(My.Resources.OpenAsSequence)
                    fileDlg.Controls.Add(openAsSequenceCheck)
                    openAsSequenceCheck.IsChecked = _application.Settings("Application", "FileOpen").Get("OpenAsSequence", False)
                    AddHandler openAsSequenceCheck.CheckedChanged, AddressOf OpenAsSequenceCheckChanged

                    Dim openControls As New List(Of Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogControl)
                    openControls.Add(openBestFitCheck)
                    openControls.Add(openAsSequenceCheck)
                    controls.Add("*.*", openControls)
                End If
            End If
        Else
            ' Vista-style save dialog: each accepted format gets a filter entry and its own
            ' control list. Each control is added both to the dialog and to that format's list in
            ' controls.
            If _application.FileDialogs.VistaEnabled Then
                Dim dlg As Microsoft.WindowsAPICodePack.Dialogs.CommonFileDialog = _application.FileDialogs.GetSaveFileDialog(False, False)
                _allStreamOptions.Clear()
                For Each formatName As String In allExtensions.Keys
                    Dim accept As Boolean = True
                    If Not allReadAbleArr Is Nothing Then
                        accept = Array.IndexOf(allReadAbleArr, formatName) < 0
                    End If
                    If accept Then
                        ' Here formatName holds the first pattern (for example "*.tif") and
                        ' formatFilter holds the display name, the reverse of what the names
                        ' suggest.
                        Dim formatFilter As String = allExtensions(formatName)
                        Dim formatExtension As String = allFormats(formatFilter)
                        If Not formats.ContainsKey(formatExtension) Then
                            formats.Add(formatExtension, formatFilter)
                        End If
                        If (Not controls Is Nothing) AndAlso Not controls.ContainsKey(formatExtension) Then
                            Dim formatControls As New List(Of Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogControl)
                            controls.Add(formatExtension, formatControls)

                            If TypeOf typeNameOrObject Is McImage Then
                                Dim formatStream As McStream = typeNameOrObject.File
                                ' Drops the leading "*." so "*.tif" becomes "tif". This short name
                                ' keys _allStreamOptions and the per-format settings, and
                                ' PromptForFilename and ValidateOption look it up from the chosen
                                ' filter's first extension.
                                Dim format As String = formatName.Substring(2)
                                Dim compressionNames() As String = Nothing

                                Dim optionsDescriptor As New StreamOptionsDescriptor()
                                _allStreamOptions(format) = optionsDescriptor

                                ' Fills compressionNames and CompressionIds by reference as
                                ' parallel arrays for this format and image.
                                formatStream.GetCompressionTypes(format, mcfmFileMode.mc_fm_write, typeNameOrObject, compressionNames, optionsDescriptor.CompressionIds)

                                Dim selectedCompressionValue As Integer = -1

                                ' With no compression types, CompressionControl stays Nothing, and
                                ' PromptForFilename leaves the stream's compression unchanged.
                                If (compressionNames.Length > 0) Then

                                    Dim lossyFiles As String = McApplication.ThisApplication.Settings("Application", "SaveFileDialog"). _
                                        Get("Lossy", "jpg,jp2,wmv")
                                    ' String.Contains is a substring test on the comma list, so
                                    ' "jpg" is found in the default "jpg,jp2,wmv". Any format name
                                    ' appearing inside an entry also matches.
                                    If lossyFiles.Contains(format) Then
                                        Dim loosyMessage As New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogLabel(My.Resources.LossyWarning)
                                        formatControls.Add(loosyMessage)
                                        dlg.Controls.Add(loosyMessage)
                                    End If

                                    Dim compressionText As New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogLabel(My.Resources.CompressionComboText)
                                    formatControls.Add(compressionText)
                                    dlg.Controls.Add(compressionText)

                                    optionsDescriptor.CompressionControl = New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogComboBox()
                                    ' The saved value is an index into the shown items, defaulting
                                    ' to 0. It is overridden when the image's own stream already
                                    ' uses this format and one of the shown compressions. Example:
                                    ' shown ids [3, 5, 7] and a current compression of 5 give
                                    ' index 1. An out-of-range index falls back to item 0.
                                    selectedCompressionValue = McApplication.ThisApplication.Settings("Application", "SaveFileDialog").Get(format & "Compression", CType(0, Object))
                                    Dim shownCompressionIds As New List(Of Integer)
                                    For compression As Integer = 0 To compressionNames.Length - 1
                                        ' A True "Ignore" + format + compression-name setting
                                        ' hides that compression from the combo box and from the
                                        ' id array.
                                        If (McApplication.ThisApplication.Settings("Application", "SaveFileDialog").Get("Ignore" & format & compressionNames(compression), False)) = False Then
                                            optionsDescriptor.CompressionControl.Items.Add(New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogComboBoxItem(McApplication.ThisApplication.Localized(compressionNames(compression), "")))
                                            shownCompressionIds.Add(optionsDescriptor.CompressionIds(compression))
                                            If format = formatStream.Format AndAlso optionsDescriptor.CompressionIds(compression) = formatStream.Compression Then
                                                selectedCompressionValue = optionsDescriptor.CompressionControl.Items.Count - 1
                                            End If
                                        End If
                                    Next
                                    optionsDescriptor.CompressionIds = shownCompressionIds.ToArray()
                                    If selectedCompressionValue >= 0 AndAlso selectedCompressionValue < optionsDescriptor.CompressionControl.Items.Count Then
                                        optionsDescriptor.CompressionControl.SelectedIndex = selectedCompressionValue
                                    Else
                                        optionsDescriptor.CompressionControl.SelectedIndex = 0
                                    End If
                                    dlg.Controls.Add(optionsDescriptor.CompressionControl)
                                    formatControls.Add(optionsDescriptor.CompressionControl)
                                End If

                                ' Fills the descriptor's option fields by reference. OptionNumber
                                ' below zero means the format offers no additional option.
                                formatStream.GetAdditionalOptions(optionsDescriptor.OptionNumber, format, mcfmFileMode.mc_fm_write, optionsDescriptor.OptionDescription, optionsDescriptor.OptionValueType, optionsDescriptor.OptionGuiType, optionsDescriptor.OptionValueMin, optionsDescriptor.OptionValueMax, optionsDescriptor.OptionValueDefault, optionsDescriptor.OptionPropertyId)
                                If optionsDescriptor.OptionNumber >= 0 Then
                                    Dim optionText As New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogLabel(McApplication.ThisApplication.Localized(optionsDescriptor.OptionDescription, ""))
                                    formatControls.Add(optionText)
                                    dlg.Controls.Add(optionText)
                                    Try
                                        ' The stored value is looked up under the section
                                        ' named by this save format. If the value
                                        ' cannot be read or shown, the label stays but no text
                                        ' box is added.
                                        Dim optionValue As Object = McApplication.ThisApplication.Settings("SaveFileDialog", format).Get(CStr(optionsDescriptor.OptionPropertyId), optionsDescriptor.OptionValueDefault)
                                        ' Only spin and edit options get a text box. Other GUI
                                        ' types leave OptionControl Nothing, which matches the
                                        ' spin/edit-only reads in PromptForFilename and
                                        ' ValidateOption.
                                        Select Case optionsDescriptor.OptionGuiType
                                            Case mcsguiGuiRepresentation.mc_gui_spin, mcsguiGuiRepresentation.mc_gui_edit
                                                optionsDescriptor.OptionControl = New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogTextBox()
                                                optionsDescriptor.OptionControl.Text = optionValue
                                                formatControls.Add(optionsDescriptor.OptionControl)
                                                dlg.Controls.Add(optionsDescriptor.OptionControl)
                                        End Select
                                    Catch ex As Exception
                                        My.Application.Log.WriteException(ex)
                                    End Try
                                End If
                            End If
                        End If
                    End If
                Next

                ' Directories are added as places only when they exist on disk.
                If My.Computer.FileSystem.DirectoryExists(_application.Path(mcPathType.mcPTMacros)) Then
                    dlg.AddPlace(_application.Path(mcPathType.mcPTMacros), Microsoft.WindowsAPICodePack.Shell.FileDialogAddPlaceLocation.Top)
                End If
                If My.Computer.FileSystem.DirectoryExists(_application.Path(mcPathType.mcPTImages)) Then
                    dlg.AddPlace(_application.Path(mcPathType.mcPTImages), Microsoft.WindowsAPICodePack.Shell.FileDialogAddPlaceLocation.Top)
                End If

            Else
                ' Classic save dialog: only filter entries are produced, with no compression or
                ' option controls, so _allStreamOptions is not touched.
                For Each formatName As String In allExtensions.Keys
                    Dim accept As Boolean = True
                    If Not allReadAbleArr Is Nothing Then
                        accept = Array.IndexOf(allReadAbleArr, formatName) < 0
                    End If
                    If accept Then
                        Dim formatFilter As String = allExtensions(formatName)
                        Dim formatExtension As String = allFormats(formatFilter)
                        If Not formats.ContainsKey(formatExtension) Then
                            formats.Add(formatExtension, formatFilter)
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' sender is late-bound, so IsChecked is resolved at run time on the check box that raised the
    ''' event.
    ''' </summary>
    Private Sub OpenBestFitCheckChanged(ByVal sender As Object, ByVal e As EventArgs)
        McApplication.ThisApplication.Settings("Application", "FileOpen").Set("BestFitMode", sender.IsChecked)
    End Sub

    Private Sub OpenAsSequenceCheckChanged(ByVal sender As Object, ByVal e As EventArgs)
        McApplication.ThisApplication.Settings("Application", "FileOpen").Set("OpenAsSequence", sender.IsChecked)
    End Sub

    ''' <summary>
    ''' Only a non-Nothing McImage gets a document; any other input returns Nothing.
    ''' </summary>
    Public Function CreateDocument(ByVal data As Object) As IMcDocument Implements IMcDocumentController.CreateDocument
        If TypeOf (data) Is McImage Then
            If Not data Is Nothing Then
                Return New McImageDocument(Me._application, data)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' A source string loads one file. A string array of more than one entry is merged only when
    ''' OpenAsSequence is on. Anything else yields Nothing. A non-empty type other than "McImage" is
    ''' refused at once.
    ''' </summary>
    Public Function LoadDocument(ByVal source As Object, Optional ByVal type As String = "") As IMcDocument Implements IMcDocumentController.LoadDocument

        If type.Length > 0 AndAlso type <> "McImage" Then
            Return Nothing
        End If

        Dim img As McImage = Nothing

        Dim flags As mcImageCreateFlags = mcImageCreateFlags.mc_ImageCreate_UndoBuffer
        Dim undoGarbCollect As Boolean = True
        ' undoGarbCollect is fixed at True, so the flags always include UndoAllMemoryDevices, and
        ' the best-fit logic below always takes its undoGarbCollect branches.
        If undoGarbCollect Then
            flags = flags Or mcImageCreateFlags.mc_ImageCreate_UndoAllMemoryDevices
        End If

        Try
            Try
                If TypeOf source Is String Then
                    ' Load from existing source
                    Dim fileExtension As String = System.IO.Path.GetExtension(source.ToString)
                    ' Builds _allExtensions once by running open-mode GetDocumentFormats with a
                    ' throwaway dictionary and no controls.
                    If _allExtensions Is Nothing Then
                        Dim formats As New Dictionary(Of String, String)
                        GetDocumentFormats(Nothing, IMcDocumentController.mcDocumentControllerMode.mc_document_open, formats, Nothing)
                    End If
                    ' OrElse binds looser than AndAlso. A ".raw" file therefore always goes to the
                    ' raw dialog, and any other file does so only when its extension is unknown
                    ' and it is not an auto-recovered file. Example: "scan.xyz" that is not
                    ' auto-recovered opens the raw dialog; "a.tif" goes to Images.Open.
                    If fileExtension.ToLower = ".raw" OrElse Not _allExtensions.Contains("*" & fileExtension, StringComparer.OrdinalIgnoreCase) AndAlso Not Commands.ApplicationCommands.IsAutoRecovered(source) Then
                        Dim tempFileName As String = My.Computer.FileSystem.GetTempFileName()
                        Dim dlg As New LoadRawData(source, tempFileName)
                        ' The method returns Nothing on cancel. The temp file is deleted
                        ' whether the load succeeds, fails or is cancelled, and the outer
                        ' Finally still clears _imageInCreation.
                        Try
                            If dlg.ShowDialog(McApplication.ThisApplication.MainForm) = DialogResult.OK Then
                                img = LoadRawData.LoadImage(source, flags, tempFileName)
                                My.Computer.FileSystem.DeleteFile(tempFileName)
                            Else
                                Return Nothing
                            End If
                        Finally
                            If My.Computer.FileSystem.FileExists(tempFileName) Then My.Computer.FileSystem.DeleteFile(tempFileName)
                        End Try
                    Else
                        img = _application.Images.Open(source, flags)
                    End If
                    ' this is a trick which enables the creation of the image widget
                    ' the implementation is in _application_BeforeCreateWidget
                    _imageInCreation = img

                    ' The Window.File command is enabled only when the opened image is already
                    ' visible.
                    If img.Visible Then _application.Commands.Enable("Window.File", True)
                ElseIf TypeOf (source) Is String() Then
                    ' A single-element array, or OpenAsSequence switched off, leaves img Nothing,
                    ' so the method returns Nothing.
                    If CBool((DirectCast(source, String())).Length > 1) AndAlso CBool(_application.Settings("Application", "FileOpen").Get("OpenAsSequence", False)) Then
                        img = MergeSequence(DirectCast(source, String()))
                    End If
                End If

                ' also activated for raws
                If Not img Is Nothing Then
                    ' The typed copy replaces the palette image, which is closed. The copy is
                    ' marked modified because it no longer matches the file.
                    If img.QuickType = mcImageQuickTypes.mc_Image_Palette AndAlso CBool(_application.Settings("Application", "FileOpen").Get("ConvertPaletteImages", True)) Then
                        Dim ImgPalette As McImage = img.Convert(mcImageQuickTypes.mc_Image_Typed, mcImageCreateFlags.mc_ImageCreate_UndoBuffer)
                        img.Close()
                        img = ImgPalette
                        img.Modified = True
                    End If

                    Dim bestfit As Boolean = _application.Settings("Application", "FileOpen").Get("BestFitMode", True)
                    If bestfit Then
                        ' Best fit runs only when every lookup table still spans exactly the
                        ' image's full range, that is, none has been adjusted. An image with no
                        ' tables counts as untouched.
                        Dim allLUTsUseRange As Boolean = True
                        For channel As Integer = 0 To img.LookupTables.Count - 1
                            allLUTsUseRange = allLUTsUseRange And (img.LookupTables.Item(channel).BlackLevel = img.RangeMin)
                            allLUTsUseRange = allLUTsUseRange And (img.LookupTables.Item(channel).WhiteLevel = img.RangeMax)
                        Next
                        If allLUTsUseRange Then
                            ' The current tables are pushed onto the undo stack first, so the
                            ' best-fit reset can be undone as one step.
                            img.UndoStack.Push(img.LookupTables, mcundoCommandCodes.mc_undo_Regular, , , My.Resources.sBestFit)

                            Dim frameCount As Integer = img.FrameCount
                            ' Since undoGarbCollect is True, accumulateBestFit is always True. The
                            ' choice then rests on the AccumulateBestFitMode setting (default
                            ' True) and the frame count. Example: with defaults, a 5-frame image
                            ' resets to mode and a 1-frame image resets to zoom settings.
                            Dim accumulateBestFit As Boolean = undoGarbCollect Or (frameCount > 100)
                            Dim fileOpenAccumulateBestFitMode As Boolean = (accumulateBestFit And _application.Settings("Application", "FileOpen").Get("AccumulateBestFitMode", undoGarbCollect))
                            If ((fileOpenAccumulateBestFitMode) And (frameCount > 1)) Then
                                img.LookupTables.Reset(mcLutResetMode.mc_ResetLutToMode Or mcLutResetMode.mc_ResetLutBlackWhite)
                            ElseIf (undoGarbCollect) Then
                                img.LookupTables.Reset(mcLutResetMode.mc_ResetLutToZoomSettings Or mcLutResetMode.mc_ResetLutBlackWhite)
                            Else
                                img.LookupTables.Reset(mcLutResetMode.mc_ResetLutBlackWhite)
                            End If
                        End If
                    End If
                End If

            Catch e As Exception

                ' Errors pass to the caller; the outer Finally still clears _imageInCreation.
                Throw e
            End Try

        Finally
            Me._imageInCreation = Nothing
        End Try

        ' CreateDocument returns Nothing when img is Nothing, for example after an unmerged string
        ' array.
        Return Me.CreateDocument(img)
    End Function

    ''' <summary>
    ''' Reports this controller at viewer priority; Browsable(False) keeps the property out of
    ''' property grids.
    ''' </summary>
    <Browsable(False)> _
    <CategoryAttribute("Subtype")> _
    Public ReadOnly Property Priority() As IMcDocumentController.mcDocumentControllerPriority Implements IMcDocumentController.Priority
        Get
            Return IMcDocumentController.mcDocumentControllerPriority.mc_document_viewer
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads each file through the application's controllers and keeps the resulting images in
    ''' visited and their documents in opened. A first pass computes a common type, size, range and
    ''' total frame count. The method then creates one image and pastes every source frame into
    ''' consecutive frames, copying properties, dates and positions. Returns Nothing when no frames
    ''' were found. A cancel during pasting returns the partly filled image.
    ''' </summary>
    Public Function MergeSequence(ByVal filenames() As String) As McImage
        Dim obj As McImage = Nothing
        Dim visited As New List(Of McImage)
        Dim opened As New List(Of IMcDocument)
        Dim numberOfFrames As Integer = 0
        Dim width As Integer
        Dim height As Integer
        Dim imageType As McImageType = Nothing
        Dim spatialCalib As McSpatialCalib = Nothing
        Dim intensityCalib As McIntensityCalib = Nothing

        ' Ranges start at the opposite infinities, so the first Min/Max comparison always takes
        ' the real value.
        Dim rangeMax As Double = Double.NegativeInfinity
        Dim rangeMin As Double = Double.PositiveInfinity

        Dim busystate As McBusyState = _application.SetBusyState(Interop.mcApplicationCursor.mc_cursor_wait, True)
        Try
            Dim progress As Integer
            ' The outer progress has two phases. The first counts loaded files, and the second
            ' counts pasted images.
            busystate.SetProgressInfo("Merge Files", Interop.mcProgressAllowCancel.mc_allow_cancel, 0, 100, 2)
            busystate.BeginPhase()
            busystate.SetProgressInfo("", Interop.mcProgressAllowCancel.mc_allow_cancel, 0, filenames.Length, 0)
            busystate.SetProgress(0)
            progress = 0
            For Each filename As String In filenames
                Dim stop_processing As Boolean = False
                Try
                    ' Loading goes through the controller list, which can reach this class's own
                    ' LoadDocument for each file name.
                    Dim doc As IMcDocument = _application.Controllers.LoadDocument(filename, "")
                    If TypeOf doc Is McImageDocument AndAlso TypeOf doc.Data Is McImage Then
                        Dim img As McImage = doc.Data
                        ' The image is marked modified and closed straight away, while the object
                        ' stays in visited for the passes below.
                        img.Modified = True
                        img.Close()

                        visited.Add(img)

                    ElseIf TypeOf doc.Data Is McImageSet Then
                        Dim imgSet As McImageSet = TryCast(doc.Data, McImageSet)
                        ' For a set holding one image, its first source image is taken unless
                        ' already collected. A set with more than one source stops the loop after
                        ' this file.
                        If imgSet.ImageCount = 1 Then
                            Dim sources As McImageSetSources = imgSet.GetSources()
                            If sources.Count >= 1 AndAlso Not visited.Contains(DirectCast(sources(0), McImageSetSource).Image) Then
                                visited.Add(sources(0).Image)
                            End If
                            If sources.Count > 1 Then
                                stop_processing = True
                            End If
                        End If
                        imgSet = Nothing
                    End If
                    progress = progress + 1
                    ' A True result from SetProgress is treated as a cancel request, which ends
                    ' the loading loop.
                    If busystate.SetProgress(progress) Then
                        stop_processing = True
                    End If
                    ' Every loaded document is recorded so it is closed at the end, on success or
                    ' failure.
                    opened.Add(doc)
                Catch e As Exception
                    My.Application.Log.WriteException(e)
                End Try
                If stop_processing Then Exit For
            Next
            busystate.EndPhase()
            Try
                ' The loop runs over a copy because palette conversion replaces entries in visited
                ' by index. Changing a List during For Each over it would throw.
                For Each imggg As McImage In visited.ToArray()
                    Try
                        If imggg.QuickType = mcImageQuickTypes.mc_Image_Palette Then
                            Dim ImgPalette As McImage = imggg.Convert(mcImageQuickTypes.mc_Image_Typed, mcImageCreateFlags.mc_ImageCreate_UndoBuffer)
                            visited(visited.IndexOf(imggg)) = ImgPalette
                            imggg.Close()
                            imggg = ImgPalette
                            imggg.Modified = True
                        End If
                        ' The first image seeds a duplicate of its type, plus its size, range and
                        ' frame count. Later images widen bits, channels, pixel type, width and
                        ' height, and add frames. Example: 512x512 gray with 2 frames plus 640x480
                        ' RGB with 3 frames gives 640x512 RGB with 3 channels and 5 frames.
                        If imageType Is Nothing Then
                            imageType = New McImageTypeClass()
                            imageType.MakeDuplicateOf(imggg.Type)
                            width = imggg.Width
                            height = imggg.Height
                            rangeMin = imggg.RangeMin
                            rangeMax = imggg.RangeMax
                            numberOfFrames = imggg.FrameCount
                        Else
                            imageType.BitsPerChannel = Math.Max(imageType.BitsPerChannel, imggg.Type.BitsPerChannel)
                            ' A colour interpretation from a later image always wins. A non-colour
                            ' later image turns a non-colour merged type into Integer and leaves a
                            ' colour type unchanged.
                            Select Case imggg.Interpretation
                                Case mcInterpretation.mc_Interpret_Factor, mcInterpretation.mc_Interpret_Integer, mcInterpretation.mc_Interpret_Real, mcInterpretation.mc_Interpret_RealSigned, mcInterpretation.mc_Interpret_Complex
                                    Select Case imageType.Interpretation
                                        Case mcInterpretation.mc_Interpret_Color_RGB, mcInterpretation.mc_Interpret_Color_CIELabD50, mcInterpretation.mc_Interpret_Color_CIELabD65
                                        Case Else : imageType.Interpretation = mcInterpretation.mc_Interpret_Integer
                                    End Select
                                Case mcInterpretation.mc_Interpret_Color_RGB, mcInterpretation.mc_Interpret_Color_CIELabD50, mcInterpretation.mc_Interpret_Color_CIELabD65
                                    imageType.Interpretation = imggg.Interpretation
                            End Select
                            imageType.NumberOfChannels = Math.Max(imageType.NumberOfChannels, imggg.Type.NumberOfChannels)
                            imageType.PixelDataType = Math.Max(imageType.PixelDataType, imggg.Type.PixelDataType)
                            width = Math.Max(width, imggg.Width)
                            height = Math.Max(height, imggg.Height)
                            numberOfFrames = numberOfFrames + imggg.FrameCount
                        End If
                        ' Ranges are accumulated only while the merged pixel type is real; for
                        ' other types the first image's range values are kept but not applied.
                        If imageType.PixelDataType = mcPixelDataType.mc_Image_Data_Real Then
                            rangeMin = Math.Min(rangeMin, imggg.RangeMin)
                            rangeMax = Math.Max(rangeMax, imggg.RangeMax)
                        End If
                        ' Calibrations come from the first image that has them; later ones are
                        ' ignored.
                        If spatialCalib Is Nothing Then spatialCalib = imggg.SpatialCalibration
                        If intensityCalib Is Nothing Then intensityCalib = imggg.IntensityCalibration
                    Catch ex As Exception

                    End Try
                Next
                busystate.BeginPhase()
                busystate.SetProgressInfo("", Interop.mcProgressAllowCancel.mc_allow_cancel, 0, progress, 0)
                busystate.SetProgress(0)
                ' The frame count is used as a Boolean: zero means nothing could be merged, and
                ' obj stays Nothing.
                If numberOfFrames Then

                    obj = _application.Images.Add(My.Resources.MergedSequence, width, height, numberOfFrames, imageType, mcImageCreateFlags.mc_ImageCreate_UndoBuffer)
                    obj.Properties("SourceFileNames") = filenames
                    If Not spatialCalib Is Nothing Then obj.SpatialCalibration = spatialCalib
                    If Not intensityCalib Is Nothing Then obj.IntensityCalibration = intensityCalib
                    ' The accumulated range is applied only for real data with a non-empty span,
                    ' so rangeMax must exceed rangeMin.
                    If imageType.PixelDataType = mcPixelDataType.mc_Image_Data_Real AndAlso rangeMax > rangeMin Then
                        obj.RangeMin = rangeMin
                        obj.RangeMax = rangeMax
                    End If

                    ' The geometry operator is bound to obj, so Paste writes into obj's active
                    ' frame.
                    Dim geometry As McGeometry = _application.GetOperator("Geometry", obj)
                    Dim frameIdx As Integer = 0
                    Dim p As Integer = 0
                    For Each img As McImage In visited
                        Try
                            ' copy to fix image's shape and image type
                            If width <> img.Width OrElse height <> img.Height Then
                                Dim copy As McImage = Nothing
                                If (CDbl(width) / CDbl(height)) < (CDbl(img.Width) / CDbl(img.Height)) Then
                                    copy = geometry.Resize(width, CInt((width * img.Height) / img.Width), mcSmoothing.mc_Smooth_Default, mcImageCreateFlags.mc_ImageCreate_Standard, img)
                                Else
                                    copy = geometry.Resize(CInt((height * img.Width) / img.Height), height, mcSmoothing.mc_Smooth_Default, mcImageCreateFlags.mc_ImageCreate_Standard, img)
                                End If
                                If Not ImageOperators.ImageSet(img) Is Nothing Then
                                    ApplicationOperators.ImageSets(_application).Remove(ImageOperators.ImageSet(img))
                                End If
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(img)
                                img = copy
                            End If

                            ' add to image
                            obj.ActiveFrameIndex = frameIdx

                            ' Frame ranges are switched off while pasting single frames. The code
                            ' sets obj back to True after the loop or on cancel.
                            obj.UseActiveFrameRange = False
                            For frame As Integer = 0 To img.FrameCount - 1
                                img.ActiveFrameIndex = frame
                                img.UseActiveFrameRange = False

                                obj.ActiveFrameIndex = frameIdx + frame

                                geometry.Paste(img, -1, -1, -1, -1, -1, -1)
                                Try
                                    ' Image-level properties are copied once per source, on its
                                    ' first frame. A later source overwrites properties of the
                                    ' same name. The namespace filter is widened to "*" before
                                    ' enumeration.
                                    If frame = 0 Then
                                        img.Properties.NamespaceFilter = "*"
                                        For Each propName As String In img.Properties
                                            Try
                                                obj.Properties(propName, "") = img.Properties(propName, "")
                                            Catch ex As Exception
                                                My.Application.Log.WriteException(ex)
                                            End Try
                                        Next
                                    End If
                                    ' Frame-level properties are copied on every frame after both
                                    ' images have their active frame set. Each property is tried
                                    ' on its own, so one failure does not stop the rest.
                                    img.Frame(-2).Properties.NamespaceFilter = "*"
                                    For Each propName As String In img.Frame(-2).Properties
                                        Try
                                            obj.Frame(-2).Properties(propName, "") = img.Frame(-2).Properties(propName, "")
                                        Catch ex As Exception
                                            My.Application.Log.WriteException(ex)
                                        End Try
                                    Next
                                Catch ex As Exception
                                    My.Application.Log.WriteException(ex)
                                End Try
                                Try
                                    ' Positions are copied only when the source flags them valid,
                                    ' so obj keeps its defaults otherwise.
                                    obj.Frame(-2).Date = img.Frame(-2).Date
                                    If img.Frame(-2).IsXYPositionValid Then
                                        obj.Frame(-2).XPosition = img.Frame(-2).XPosition
                                        obj.Frame(-2).YPosition = img.Frame(-2).YPosition
                                    End If
                                    If img.Frame(-2).IsZPositionValid Then
                                        obj.Frame(-2).ZPosition = img.Frame(-2).ZPosition
                                    End If
                                Catch ex As Exception
                                    My.Application.Log.WriteException(ex)
                                End Try
                            Next


                            ' frameIdx is the running offset where the next source starts.
                            ' Example: sources of 2 and 3 frames fill obj frames 0–1 and 2–4.
                            frameIdx = frameIdx + img.FrameCount
                            If Not ImageOperators.ImageSet(img) Is Nothing Then
                                ApplicationOperators.ImageSets(_application).Remove(ImageOperators.ImageSet(img))
                            End If
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(img)
                            img = Nothing

                            p = p + 1
                            ' On cancel, pasting stops. obj keeps the frames pasted so far, and
                            ' the rest stay as created.
                            If (busystate.SetProgress(p)) Then
                                If Not obj Is Nothing Then
                                    obj.UseActiveFrameRange = True
                                End If
                                Exit For
                            End If
                        Catch ex As Exception
                            My.Application.Log.WriteException(ex)
                        End Try
                    Next
                End If

                ' Closing and clearing here leaves the Finally loop with nothing to do on success;
                ' on an exception, Finally does the closing instead.
                For Each doc As IMcDocument In opened
                    doc.OnClose()
                Next
                opened.Clear()
                visited.Clear()
                busystate.EndPhase()
                If Not obj Is Nothing Then obj.UseActiveFrameRange = True

                Return obj
            Catch ex As Exception
                Throw ex
            End Try
        Finally
            visited.Clear()
            For Each doc As IMcDocument In opened
                doc.OnClose()
            Next
            opened.Clear()
            ' The busy state is disposed on every exit path, including a rethrow.
            If Not busystate Is Nothing Then busystate.Dispose()
        End Try
    End Function

#Region "Image Objects Events"

    ''' <summary>
    ''' Hides the Image tab when the selection is neither an image nor a measurement. If the hidden
    ''' tab was the selected one, the first visible tab is selected first. Showing the tab is
    ''' handled in OnWindowActivating.
    ''' </summary>
    Private Sub _application_SelectedDataChanged(ByVal Flags As IMcData.DataTypes) Handles _application.SelectedDataChanged
        Select Case _application.SelectedData.DataType
            Case mcDocumentType.mc_doc_Image, mcDocumentType.mc_doc_Measurement
            Case Else
                If _application.Ribbon.Items.Contains("Image") Then
                    Dim tab As RibbonTabItem = DirectCast(_application.Ribbon.Items.Item("Image"), RibbonTabItem)
                    If tab.Checked Then _application.Ribbon.SelectFirstVisibleRibbonTab()
                    tab.Visible = False
                    _application.Ribbon.RecalcLayout()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Marks the image as in creation while making it visible, so _images_PropertyChanged skips its
    ''' own active-image and window handling for it. Errors are swallowed, and the marker is always
    ''' cleared.
    ''' </summary>
    Private Sub _images_Activate(ByVal Image As McImage)
        If Not Image Is Nothing AndAlso Not Image.Visible Then
            Try
                Me._imageInCreation = Image
                Image.Visible = True
            Catch e As Exception
            Finally
                Me._imageInCreation = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks the "View.Configure." + view-class command for the active window. Example:
    ''' McImageView gives "View.Configure.McImageView". A McSetLocationViewBase window uses its
    ''' wrapped base view's type name instead. The Image tab is then shown for image or measurement
    ''' documents and hidden otherwise. All errors are swallowed, for example when no window is
    ''' active.
    ''' </summary>
    Private Sub OnWindowActivating(ByVal window As Interop.IMcWindow, ByRef handled As Boolean) Implements IMcDocumentController.OnActivate
        Try
            Dim viewClass As String = ""
            If DirectCast(_application.ActiveWindow, McWindow).DocumentViewClass = "McSetLocationViewBase" Then
                viewClass = CType(_application.ActiveWindow.DocumentView, IMcHasBaseDocumentView).BaseDocumentView.GetType().Name
            Else
                viewClass = DirectCast(_application.ActiveWindow, McWindow).DocumentViewClass
            End If
            Dim cmdName As String = "View.Configure." & viewClass
            If _application.Commands.Exists(cmdName) Then _application.Commands(cmdName).Checked = True
            If _application.Ribbon.Items.Contains("Image") Then
                Dim tab As RibbonTabItem = DirectCast(_application.Ribbon.Items.Item("Image"), RibbonTabItem)
                Dim activatedWindow As McWindow = DirectCast(window, McWindow)
                If _application.ActiveDocument Is Nothing Then
                    If tab.Checked Then _application.Ribbon.SelectFirstVisibleRibbonTab()
                    tab.Visible = False
                Else
                    Select Case _application.ActiveDocument.DataType
                        Case mcDocumentType.mc_doc_Image, mcDocumentType.mc_doc_Measurement
                            _application.Ribbon.TabGroupsVisible = True
                            tab.Visible = True
                        Case Else
                            If tab.Checked Then _application.Ribbon.SelectFirstVisibleRibbonTab()
                            tab.Visible = False
                    End Select
                End If
                _application.Ribbon.RecalcLayout()
            End If
        Catch e As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With no file name, the engine's open is cancelled and the application's folder-open path
    ''' runs instead. The last opened document's data is handed back as Image. A list with no
    ''' documents leaves Image unchanged.
    ''' </summary>
    Private Sub _images_BeforeOpen(ByVal FileName As Object, ByVal CreationFlags As Integer, ByRef Image As McImage, ByRef bCancel As Boolean)
        Try
            If (FileName Is Nothing) OrElse ((TypeOf FileName Is String) And String.IsNullOrEmpty(CType(FileName, String))) Then
                bCancel = True
                Dim docs As List(Of IMcDocument) = _application.Documents.OpenFolder("", "", True)
                If docs.Count > 0 Then
                    Image = DirectCast(docs.Item(docs.Count - 1).Data, McImage)
                End If
            End If
        Catch e As Exception
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Only an empty string counts as "no name yet": the engine's save is cancelled, a name is
    ''' requested, and the image is saved under it and added to the recent-documents list. A
    ''' cancelled prompt saves nothing.
    ''' </summary>
    Private Sub _images_BeforeSave(ByVal Image As McImage, ByVal FileName As Object, ByVal bSaveAs As Boolean, ByRef bCancel As Boolean)
        If TypeOf FileName Is String AndAlso FileName = "" Then
            bCancel = True
            FileName = PromptForFilename(Image)
            If Not String.IsNullOrEmpty(FileName) Then
                Image.SaveAs(CType(FileName, String))
                If Not String.IsNullOrEmpty(FileName) Then
                    _application.Ribbon.AddToRecentDocuments(CType(FileName, String))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the save dialog and returns the chosen path, or Nothing on cancel or for a Nothing
    ''' image. Begin and end notifications bracket the dialog, and the end notification is sent in
    ''' Finally. A chosen compression and option value are applied to the image's stream. The
    ''' format, directory and option values are saved for next time.
    ''' </summary>
    Public Function PromptForFilename(ByVal image As McImage) As String
        PromptForFilename = Nothing
        If image Is Nothing Then Return Nothing
        _application.SendSpecialNotify(mcSpecialNotifyCodes.mc_SN_FileSystemDialogBegin, Nothing)
        Try
            Dim saveFileDlg As Object = Nothing
            If _application.FileDialogs.VistaEnabled Then
                saveFileDlg = _application.FileDialogs.GetSaveFileDialog(image, True)
            Else
                saveFileDlg = New McSaveFileDialog(image)
            End If

            Dim imageStream As McStream = CObj(image).File
            Dim formatExtension As String = imageStream.Format
            ' An image without a file name yet starts from the last used format (default "tif"). A
            ' format the stream rejects is ignored.
            If imageStream.FileName = "" Then
                formatExtension = McApplication.ThisApplication.Settings("Application", "SaveFileDialog").Get("LastFormat", "tif")
                Try
                    imageStream.Format = formatExtension
                Catch e As Exception
                End Try
            End If

            Dim dlgFileName As String = image.DisplayName
            ' Each invalid file-name character becomes "_", so "a/b:c" becomes "a_b_c" (with "/"
            ' and ":" invalid on the platform).
            For Each invalidChar As Char In Path.GetInvalidFileNameChars
                dlgFileName = dlgFileName.Replace(invalidChar.ToString(), "_")
            Next

            Dim result As DialogResult = DialogResult.None
            If _application.FileDialogs.VistaEnabled Then
                Dim saveDlg As Microsoft.WindowsAPICodePack.Dialogs.CommonSaveFileDialog = TryCast(saveFileDlg, Microsoft.WindowsAPICodePack.Dialogs.CommonSaveFileDialog)
                saveDlg.DefaultExtension = formatExtension

                ' A SuggestedPath setting takes precedence. Only when it is blank is the last
                ' saved directory used, defaulting to the application path plus "Images".
                Dim currentDir As String = _application.Settings("Application", "FileSaveAs").Get("SuggestedPath", "")
                If String.IsNullOrWhiteSpace(currentDir) Then
                    saveDlg.InitialDirectory = _application.Settings("Application", "SaveFileDialog").Get("InitialDirectory", _application.Path(mcPathType.mcPTPath) & "Images")
                Else
                    saveDlg.InitialDirectory = currentDir
                End If
                saveDlg.DefaultFileName = System.IO.Path.GetFileNameWithoutExtension(dlgFileName)

                AddHandler saveDlg.FileOk, AddressOf ValidateOption
                ' result starts at None, so ValidateFilename returns False and the dialog opens at
                ' least once. It reopens while the user picks OK for a locked file, and a cancel
                ' ends the loop.
                While Not ValidateFilename(saveFileDlg, result)
                    result = saveDlg.ShowDialog(_application.MainForm.Handle)
                End While
                RemoveHandler saveDlg.FileOk, AddressOf ValidateOption
                If result = DialogResult.OK Then
                    ' SelectedFileTypeIndex is one-based, hence the minus one. The stream's format
                    ' becomes the chosen filter's first extension, which is also the key into
                    ' _allStreamOptions.
                    imageStream.Format = saveDlg.Filters.Item(saveDlg.SelectedFileTypeIndex - 1).Extensions(0)
                    PromptForFilename = saveDlg.FileName


                    If _allStreamOptions.ContainsKey(imageStream.Format) Then
                        Dim optionsDescriptor As StreamOptionsDescriptor = _allStreamOptions(imageStream.Format)
                        If optionsDescriptor.CompressionControl IsNot Nothing Then
                            ' The combo index picks the id from the parallel CompressionIds array.
                            ' The index, not the id, is saved as the setting GetDocumentFormats
                            ' reads back as the default selection.
                            imageStream.Compression = optionsDescriptor.CompressionIds(optionsDescriptor.CompressionControl.SelectedIndex)
                            McApplication.ThisApplication.Settings("Application", "SaveFileDialog").Set(imageStream.Format & "Compression", optionsDescriptor.CompressionControl.SelectedIndex)
                        End If

                        ' Text is converted by value type and written to the stream attribute
                        ' named by the property id. The result is saved in the ("SaveFileDialog",
                        ' format) section that GetDocumentFormats reads the next time. A
                        ' conversion error reaches the outer Catch, which logs and rethrows.
                        If optionsDescriptor.OptionNumber >= 0 Then
                            Select Case optionsDescriptor.OptionGuiType
                                Case mcsguiGuiRepresentation.mc_gui_edit
                                    Select Case optionsDescriptor.OptionValueType
                                        Case mcsovtValueType.mc_sov_String : imageStream.Attributes.Item(optionsDescriptor.OptionPropertyId) = optionsDescriptor.OptionControl.Text
                                        Case mcsovtValueType.mc_sov_Long : imageStream.Attributes.Item(optionsDescriptor.OptionPropertyId) = CInt(optionsDescriptor.OptionControl.Text)
                                        Case mcsovtValueType.mc_sov_Single : imageStream.Attributes.Item(optionsDescriptor.OptionPropertyId) = CSng(optionsDescriptor.OptionControl.Text)
                                    End Select
                                Case mcsguiGuiRepresentation.mc_gui_spin
                                    imageStream.Attributes.Item(optionsDescriptor.OptionPropertyId) = CInt(optionsDescriptor.OptionControl.Text)
                            End Select
                            McApplication.ThisApplication.Settings("SaveFileDialog", imageStream.Format).Set(CStr(optionsDescriptor.OptionPropertyId), imageStream.Attributes.Item(optionsDescriptor.OptionPropertyId))
                        End If
                    End If

                End If
                saveDlg = Nothing
            Else
                Dim saveDlg As McSaveFileDialog = TryCast(saveFileDlg, McSaveFileDialog)

                saveDlg.FileDlgInitialDirectory = _application.Settings("Application", "SaveFileDialog").Get("InitialDirectory", _application.Path(mcPathType.mcPTPath) & "Images")
                saveDlg.FileDlgFileName = Path.GetFileNameWithoutExtension(dlgFileName)
                While Not ValidateFilename(saveFileDlg, result)
                    result = saveDlg.ShowDialog(_application.MainForm)
                End While

                ' The classic dialog's file name is taken even on cancel; the Select below
                ' replaces it with Nothing for any result other than OK.
                PromptForFilename = saveDlg.FileDlgFileName
                saveDlg = Nothing
            End If
            ' On OK, the format and the parent directory of the chosen path are stored for the
            ' next prompt. Any other result returns Nothing through the function name after Exit
            ' Try.
            Select Case result
                Case DialogResult.OK
                    _application.Settings("Application", "SaveFileDialog").Set("LastFormat", imageStream.Format)
                    _application.Settings("Application", "SaveFileDialog").Set("InitialDirectory", My.Computer.FileSystem.GetParentPath(PromptForFilename))
                    Return PromptForFilename
                Case Else
                    PromptForFilename = Nothing
                    Exit Try
            End Select

        Catch ex As Exception
            My.Application.Log.WriteException(ex)
            Throw ex
        Finally
            _application.SendSpecialNotify(mcSpecialNotifyCodes.mc_SN_FileSystemDialogEnd, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' None returns False so the caller shows the dialog. OK returns True for a new file or a
    ''' writable existing one. For a locked file it shows a message and returns False, so the dialog
    ''' reopens. Any other result returns True, which ends the caller's loop.
    ''' </summary>
    Private Function ValidateFilename(ByVal fileDialog As Object, ByVal result As DialogResult)
        Select Case result
            Case DialogResult.None
                Return False
            Case DialogResult.OK
                Dim filename As String = ""
                If TypeOf fileDialog Is McSaveFileDialog Then
                    filename = TryCast(fileDialog, McSaveFileDialog).FileDlgFileName
                Else
                    filename = DirectCast(TryCast(fileDialog, Microsoft.WindowsAPICodePack.Dialogs.CommonSaveFileDialog), Microsoft.WindowsAPICodePack.Dialogs.CommonFileDialog).FileName
                End If

                If My.Computer.FileSystem.FileExists(filename) Then
                    Try
                        ' OpenOrCreate with write access opens an existing file without truncating
                        ' it, so this probe does not change its content.
                        Dim fs As New FileStream(filename, FileMode.OpenOrCreate, FileAccess.Write)
                        fs.Close()
                        fs.Dispose()
                    Catch exc As Exception
                        For Each img As McImage In _application.Images
                            ' Only images that have a File object are compared. A match means an
                            ' open image holds the file, and the message names this application as
                            ' the holder.
                            If Not _application.McObjects.Item("File", _application.McObject(img), "") Is Nothing AndAlso filename = ImageOperators.File(img).FullPathName Then
                                Global.QuavoFen.IQL.Application.Globals.MsgBox(String.Format(My.Resources.FileLockedBy, Path.GetFileName(filename), _application.Title), MsgBoxStyle.Exclamation, _application.Name)
                                Return False
                            End If
                        Next
                        Global.QuavoFen.IQL.Application.Globals.MsgBox(String.Format(My.Resources.FileLocked, Path.GetFileName(filename)), MsgBoxStyle.Exclamation, _application.Title)
                        Return False
                    End Try
                End If
                Return True
            Case Else
                Return True
        End Select

    End Function

    ''' <summary>
    ''' FileOk handler for the Vista-style save dialog. It clamps the typed option value into
    ''' [OptionValueMin, OptionValueMax]. Text that cannot be parsed becomes 0 before clamping. When
    ''' the clamped value's text differs from what was typed, a message is shown, the text corrected
    ''' and the close cancelled so the dialog stays open.
    ''' </summary>
    Private Sub ValidateOption(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim dlg As Microsoft.WindowsAPICodePack.Dialogs.CommonSaveFileDialog = DirectCast(sender, Microsoft.WindowsAPICodePack.Dialogs.CommonSaveFileDialog)
        Dim formatExtension As String = dlg.Filters.Item(dlg.SelectedFileTypeIndex - 1).Extensions(0)
        If _allStreamOptions.ContainsKey(formatExtension) Then
            Dim optionsDescriptor As StreamOptionsDescriptor = _allStreamOptions(formatExtension)
            If optionsDescriptor.OptionNumber >= 0 Then
                Select Case optionsDescriptor.OptionGuiType
                    Case mcsguiGuiRepresentation.mc_gui_edit
                        Select Case optionsDescriptor.OptionValueType
                            Case mcsovtValueType.mc_sov_Long
                                Dim newValue As Integer = 0
                                Try
                                    newValue = CInt(optionsDescriptor.OptionControl.Text)
                                Catch eLip As Exception

                                End Try
                                ' Example with range 1..100: "150" becomes 100, "abc" becomes 0
                                ' then 1, and "050" parses to 50 but its text "50" differs, so it
                                ' is rewritten too.
                                If newValue < optionsDescriptor.OptionValueMin Then
                                    newValue = optionsDescriptor.OptionValueMin
                                ElseIf newValue > optionsDescriptor.OptionValueMax Then
                                    newValue = optionsDescriptor.OptionValueMax
                                End If
                                If CStr(newValue) <> optionsDescriptor.OptionControl.Text Then
                                    Global.QuavoFen.IQL.Application.Globals.MsgBox(String.Format(My.Resources.HasAnInvalidValue, optionsDescriptor.OptionDescription), vbOKOnly, _application.Title)
                                    optionsDescriptor.OptionControl.Text = newValue
                                    e.Cancel = True
                                End If
                            Case mcsovtValueType.mc_sov_Single
                                Dim newValue As Single = 0
                                Try
                                    newValue = CSng(optionsDescriptor.OptionControl.Text)
                                Catch eLip As Exception

                                End Try
                                If newValue < optionsDescriptor.OptionValueMin Then
                                    newValue = optionsDescriptor.OptionValueMin
                                ElseIf newValue > optionsDescriptor.OptionValueMax Then
                                    newValue = optionsDescriptor.OptionValueMax
                                End If
                                ' CStr and CSng both follow the current culture, so a Single typed
                                ' with extra digits such as "0.50" reads back as "0.5" and is
                                ' rewritten.
                                If CStr(newValue) <> optionsDescriptor.OptionControl.Text Then
                                    Global.QuavoFen.IQL.Application.Globals.MsgBox(String.Format(My.Resources.HasAnInvalidValue, optionsDescriptor.OptionDescription), vbOKOnly, _application.Title)
                                    optionsDescriptor.OptionControl.Text = newValue
                                    e.Cancel = True
                                End If
                        End Select
                    Case mcsguiGuiRepresentation.mc_gui_spin
                        Dim newValue As Integer = 0
                        Try
                            newValue = CInt(optionsDescriptor.OptionControl.Text)
                        Catch eLip As Exception

                        End Try
                        If newValue < optionsDescriptor.OptionValueMin Then
                            newValue = optionsDescriptor.OptionValueMin
                        ElseIf newValue > optionsDescriptor.OptionValueMax Then
                            newValue = optionsDescriptor.OptionValueMax
                        End If
                        If CStr(newValue) <> optionsDescriptor.OptionControl.Text Then
                            Global.QuavoFen.IQL.Application.Globals.MsgBox(String.Format(My.Resources.HasAnInvalidValue, optionsDescriptor.OptionDescription), vbOKOnly, _application.Title)
                            optionsDescriptor.OptionControl.Text = newValue
                            e.Cancel = True
                        End If
                End Select
            End If
        End If
    End Sub

#End Region

    Private Sub _images_Close(ByVal Image As McImage)
        Try
        Catch e As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Undo depth comes from the MaxUndo setting (default 50). _images_Open reuses this so opened
    ''' and new images get the same limit.
    ''' </summary>
    Private Sub _images_New(ByVal Image As McImage, ByVal CreationFlags As Integer)
        Image.UndoStack.MaxSize = _application.Settings("Application", "Images").Get("MaxUndo", 50)
    End Sub

    Private Sub _images_Open(ByVal Image As McImage, ByVal Stream As Object, ByVal CreationFlags As Integer)
        Me._images_New(Image, CreationFlags)
    End Sub

    ''' <summary>
    ''' For the visibility attribute only: an image that becomes visible is made active and gets a
    ''' window, unless it is _imageInCreation. An image that becomes hidden loses its window and, if
    ''' active, stops being the active image. An in-creation image that is visible matches neither
    ''' branch.
    ''' </summary>
    Private Sub _images_PropertyChanged(ByVal Image As McImage, ByVal [Property] As Integer)
        Try
            Select Case [Property]
                Case Interop.IMcEngine3.Attributes.mc_ImageVisibility
                    If Not Image Is Me._imageInCreation AndAlso Image.Visible Then
                        ' avoid Visible property to be set on new image, e.g. by macros
                        _application.Engine.ActiveImage = Image
                        _application.Windows.Add(Image)
                    ElseIf Not Image.Visible Then
                        If _application.Engine.ActiveImage Is Image Then
                            _application.Engine.ActiveImage = Nothing
                        End If
                        _application.Windows.Remove(Image)
                    End If
            End Select
        Catch e As Exception
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only to Application/Images/MaxUndo. It re-reads the setting rather than using Value,
    ''' and applies it to every open image.
    ''' </summary>
    Private Sub _application_SettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)
        If Key = "MaxUndo" AndAlso Section = "Images" AndAlso [Module] = "Application" Then
            Dim img As McImage
            For Each img In _application.Images
                img.UndoStack.MaxSize = _application.Settings("Application", "Images").Get("MaxUndo", 50)
            Next
        End If
    End Sub

    ''' <summary>
    ''' FullScreenRibbon holds "assembly file#type name". The assembly is loaded from the
    ''' executable's path, and the named type is created as a ribbon bar docked left in the
    ''' close-full-screen panel. Its caption falls back to the assembly file name, and the
    ''' application is passed to it by a late-bound "Application" property set. Any failure is
    ''' swallowed, so full screen proceeds without the bar.
    ''' </summary>
    Private Sub OnBeforeFullScreen(ByRef cancel As Boolean)
        Dim closeFullScreenPanel As RibbonPanel = TryCast(_application.CloseFullScreen.Controls(0), RibbonPanel)
        If closeFullScreenPanel IsNot Nothing Then
            Try
                Dim info As String() = My.Settings.FullScreenRibbon.Split("#"c)
                Dim ribbonAssembly As Assembly = Assembly.LoadFrom(_application.ExePath & info(0))
                Dim rb As RibbonBar = DirectCast(ribbonAssembly.CreateInstance(info(1)), RibbonBar)
                rb.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
                rb.Dock = DockStyle.Left
                rb.CanCustomize = False
                rb.Text = _application.Localized(My.Settings.FullScreenRibbonCaption, Path.GetFileNameWithoutExtension(info(0)))
                closeFullScreenPanel.Controls.Add(rb)
                _application.CloseFullScreen.Size = My.Settings.CloseFullScreenSize
                CallByName(rb, "Application", CallType.Let, _application)
            Catch e As Exception
            End Try
        End If
    End Sub

#Region "Constructor"

    Public Sub New()

    End Sub

#End Region

End Class
