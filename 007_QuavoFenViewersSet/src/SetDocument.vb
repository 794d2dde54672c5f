' Wraps an engine image set as an application document. The filename constructor opens a set file
' into the engine's set collection, adopts the set added last and loads its sources; the second
' constructor adopts a set already in memory. Callers reach the set, or the image at the current
' or a view's location, through GetData. Save and SaveAs write the set through the engine's
' set-file operators and then record the save with SaveAuditTrail. Set change events are re-raised
' as document property changes, and OnClose removes the set from the engine and then closes the
' audit trail.
Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Sets.IO
Imports QuavoFen.IQL.Operators
Imports QuavoFen.IQL.Application

Public Class SetDocument
    Implements IMcDocument, IMcAuditableDocument, IMcMovableDocument

    Private _filename As String
    Private _application As McApplication
    ''' <summary>
    ''' Declared WithEvents so that _theSet_SetChanged receives the set's SetChanged events; it is
    ''' cleared to Nothing by OnClose.
    ''' </summary>
    Private WithEvents _theSet As McImageSet
    Private modifiedSet As Boolean
    Private _location As McImageSetLocations
    Private _dataProvider As McSetDocumentDataProvider
    ''' <summary>
    ''' Sum of every source image's AllFramesUpdateCount recorded at the last save to the original
    ''' file; SaveAs compares against it to decide whether the save flags can be dropped to 0.
    ''' </summary>
    Private _frameUpdateCountAtLastSave As ULong

    Public Sub New(ByVal application As McApplication, ByVal filename As String)
        Dim ImageSets As McImageSets = Nothing
        Dim imageSetCount As Long
        Dim sourcesCount As Integer
        Dim noLoaded As Integer
        Dim logstring As String = ""

        _filename = filename
        _application = application
        _dataProvider = Nothing
        _frameUpdateCountAtLastSave = 0

        Try
            ' logstring is advanced before each risky step, so the log entry written in the Catch
            ' names the stage that failed.
            logstring = "Error opening Sets, SetFiles references"
            Dim SetFiles As McImageSetFiles = EngineOperators.ImageSetFiles(_application.Engine)
            ImageSets = _application.Engine.ImageSets
            noLoaded = ImageSets.Count
            sourcesCount = _application.Engine.Images.Count
            logstring = "Error checking Set Format"
            ' When the file is not a set file, nothing is opened and _theSet stays Nothing.
            If SetFiles.IsSetFile(_filename) Then
                logstring = "Error opening set file " & _filename
                SetFiles.Open(_filename, ImageSets)
                imageSetCount = ImageSets.Count
                ' Takes the last entry of the engine collection, on the assumption that Open
                ' appends the newly read set at the end.
                _theSet = ImageSets(ImageSets.Count - 1)

                logstring = "Error loading sources from set file " & _filename

                ' ROI creation is always suppressed while the sources load; the fold flag is added
                ' only when on-demand loading is enabled, and that setting defaults to True.
                Dim flags As mcImageCreateFlags = mcImageCreateFlags.MC_IMAGE_CREATE_DO_NOT_CREATE_ROIS
                If CBool(_application.Settings("Application", "FileOpen").Get("EnableOnDemandLoading", True)) Then
                    flags = flags Or mcImageCreateFlags.MC_IMAGE_CREATE_FOLD_ROIS_IN_DISPLAY_BITMAP_FLAGS
                End If
                _theSet.LoadSources(flags)
                ' Loading the sources can mark the set as changed, so it is reset here to open the
                ' document as unmodified.
                _theSet.Modified = False
                imageSetCount = ImageSets.Count
            End If

        Catch ex As Exception
            My.Application.Log.WriteEntry("QuavoFen.Viewers.Set failed to create document from " & _filename & vbCrLf & logstring)
            My.Application.Log.WriteException(ex)
            ' Any failure is logged and then rethrown as an OperationCanceledException, with the
            ' original exception kept as the inner exception.
            Throw New OperationCanceledException("", ex)
        End Try

        Dim theSetCount = ImageSets.Count
        Dim theSourcesCount = _application.Engine.Images.Count
        ' Runs after _filename is set, so an existing sidecar trail beside the set file (for
        ' example plate.mcs.audit.xml) is reopened.
        SetupAuditTrail()

    End Sub

    ' creates a new document from an existing set
    Public Sub New(ByVal application As McApplication, ByRef imageSet As McImageSet)
        ' Unlike the file constructor, this one does not look for a sidecar audit trail, so the
        ' trail is created later on demand by AuditTrail.
        _application = application
        _theSet = imageSet
        _filename = imageSet.FileName
    End Sub

    Public ReadOnly Property Data As Object Implements IMcDocument.Data
        Get
            Return _theSet
        End Get
    End Property

    Public ReadOnly Property DataType As mcDocumentType Implements IMcDocument.DataType
        Get
            ' When the closest-resolution image at the current location has associated location
            ' images, the document reports itself as an image rather than as an image set.
            If Me.IsVeryLargeImageSetAtLocation Then
                Return mcDocumentType.MC_DOC_IMAGE
            End If
            Return mcDocumentType.MC_DOC_IMAGESET
        End Get
    End Property

    Public Function GetData(ByVal type As Type, ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As Object Implements IMcDocument.GetData
        ' Asking for this document's own type returns the document itself, before any set-based
        ' lookup.
        If type.Equals(Me.GetType) Then
            Return Me
        End If
        Try
            If type Is GetType(McImageSet) Then
                Return _theSet
            ElseIf type.Equals(GetType(McImage)) Then
                ' Starts from the set's current location; a view passed under the "DocumentView"
                ' key can replace it with its own location.
                Dim SetDocLocation = Me.SetDocLocation
                If Not parms Is Nothing AndAlso parms.ContainsKey("DocumentView") Then
                    Dim baseDocumentView As IMcDocumentView = TryCast(parms.Item("DocumentView"), IMcDocumentView)
                    Dim documentView = TryCast(baseDocumentView, McDocumentViewTemplate)

                    If documentView Is Nothing Then
                        ' A view that is not a McDocumentViewTemplate itself may wrap one through
                        ' IMcHasBaseDocumentView, so the wrapped base view is tried next.
                        Dim hasBase = TryCast(baseDocumentView, IMcHasBaseDocumentView)
                        If Not hasBase Is Nothing Then
                            documentView = TryCast(hasBase.BaseDocumentView, McDocumentViewTemplate)
                        End If
                    End If
                    ' Color composite views keep the set's current location instead of the view's
                    ' location.
                    If Not documentView Is Nothing AndAlso documentView.ColorCompositeView = False Then
                        SetDocLocation = documentView.ViewSetLocation
                    End If

                End If
                Dim Source As McImageSetSource = _theSet.GetSourceAtLocation(SetDocLocation, mcImageSetLocationMatchTypes.MC_SET_LOCATION_MATCH_BEST)
                ' The matched source can be one frame of a multi-frame image, so that frame is
                ' made active before the image is returned.
                Source.Image.ActiveFrameIndex = Source.FrameIndex
                Return Source.Image
            End If
        Catch ex As Exception
            ' Any failure during the lookup, such as a missing source, yields Nothing instead of
            ' an exception.
            Return Nothing
        End Try
        ' we only handle Sets so return Nothing
        Return Nothing
    End Function

    Public ReadOnly Property Description As String Implements IMcDocument.Description
        Get
            Return _theSet.Description
        End Get
    End Property

    Public ReadOnly Property DisplayName As String Implements IMcDocument.DisplayName
        Get
            Return _theSet.Name
        End Get
    End Property

    Public ReadOnly Property FileName As String Implements IMcDocument.FileName
        Get
            Return _filename
        End Get
    End Property

    Public Property Modified As Boolean Implements IMcDocument.Modified
        Get
            ' Reads as modified when either the set's content flag or its metadata flag is set.
            Return _theSet.Modified Or _theSet.MetadataModified
        End Get
        Set(ByVal value As Boolean)
            ' Writing touches only the set's Modified flag; MetadataModified is left as it is, so
            ' reading can still return True after assigning False.
            _theSet.Modified = value
        End Set
    End Property

    ''' <summary>
    ''' return the MCObject Name
    ''' </summary>
    Public ReadOnly Property Name() As String Implements IMcDocument.Name
        Get
            Try
                ' Prefers the name of the application object bound to the set; any failure,
                ' including a failed cast, falls back to the set's own name.
                Return DirectCast(_application.McObject(_theSet), IMcObject).Name
            Catch ex As Exception
                Return _theSet.Name
            End Try
        End Get
    End Property

    Public ReadOnly Property UndoStack As McUndoStack Implements IMcDocument.UndoStack
        Get
            ' After OnClose clears _theSet, the document no longer supplies an undo stack.
            If Not _theSet Is Nothing Then
                Return _theSet.UndoStack
            End If
            Return Nothing
        End Get
    End Property

    Public Sub OnBeforeClose(ByRef Cancel As Boolean) Implements IMcDocument.OnBeforeClose
        ' The close is cancelled whenever the application's document collection reports that this
        ' document cannot close.
        Cancel = Not _application.Documents.CanClose(Me)
    End Sub

    Public Sub OnClose() Implements IMcDocument.OnClose
        Dim ImageSets As McImageSets = Nothing
        ImageSets = _application.Engine.ImageSets
        Dim imagesetcount As Integer = ImageSets.Count

        Dim sourcecount As Integer = _application.Engine.Images.Count

        Try
            ' tell the engine to remove the set before the document (because the document is notified when it gets removed from the engine)
            ImageSets.Remove(_theSet)
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
            ' ignore errors if the ImageSet couldn't be removed from the engine
        End Try
        ' Cleared only after the removal attempt, so the engine can still find the set while it
        ' notifies this document.
        _theSet = Nothing
        _location = Nothing
        If Not _auditTrail Is Nothing Then
            Try
                _auditTrail.Close()
                ' Only the temporary file is removed; a trail kept beside the set file stays.
                If Not _auditTrail.Filename.EndsWith(cAuditTrailExtension) Then
                    My.Computer.FileSystem.DeleteFile(_auditTrail.Filename)
                End If
            Catch ex As Exception
                My.Application.Log.WriteException(ex)
            End Try
            _auditTrail = Nothing
        End If
        Dim theimagesetcycount As Integer = ImageSets.Count

        Dim theSourcecount As Integer = _application.Engine.Images.Count
    End Sub

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As DocumentPropertyChangedEventArgs) Implements IMcDocument.PropertyChanged
    Friend Sub OnPropertyChanged(ByVal sender As Object, ByVal e As DocumentPropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    Public Sub Reload() Implements IMcDocument.Reload

    End Sub

    ''' <summary>
    ''' With UseOriginalFileNames on, no save options are passed; otherwise the three option values
    ''' named in the comment below are summed to 269.
    ''' </summary>
    Private Function GetImageSetSaveFlags() As Integer
        Dim flags As Integer = 0
        If CBool(_application.Settings("Application", "FileSave").Get("UseOriginalFileNames", False)) Then
            flags = 0
        Else
            flags = (256 + _
                    5 + _
                    8) ' MC_SETSAVE_OPTION_OVERWRITE_PROMPT_SET_SINGLE_SAVE_PROMPT + MC_SETSAVE_OPTION_CHECK_OVERWRITE + MC_SETSAVE_OPTION_NEED_PATH
        End If
        Return flags
    End Function
    Public Sub Save() Implements IMcDocument.Save
        ' Sets with no file name of their own, either on the document or on the set, cannot be
        ' saved in place and are sent through SaveAs instead.
        If String.IsNullOrEmpty(_filename) OrElse _
        (String.IsNullOrEmpty(_theSet.FileName)) Then ' this is a special set, repeating set or dimension set 
            SaveAs()
            Return
        End If
        Dim flags As Integer = GetImageSetSaveFlags()

        Dim SetFiles As McImageSetFiles = EngineOperators.ImageSetFiles(_application.Engine)
        ' Writes to the set's own FileName, which can differ from _filename after Move or SaveAs.
        SetFiles.Save(_theSet, _theSet.FileName, "TIF", flags)
        SaveAuditTrail(_theSet.FileName)
    End Sub

    Public Sub SaveAs(Optional ByVal filename As String = "") Implements IMcDocument.SaveAs
        Try
            ' Tells the application that a file selection is pending; the Finally block below
            ' sends its notification on every exit, successful or not.
            _application.SendSpecialNotify(mcSpecialNotifyCodes.MC_SPECIAL_COMMAND_WAITING_FOR_FILE_SELECT, Nothing)

            Dim SetFiles As McImageSetFiles = EngineOperators.ImageSetFiles(_application.Engine)

            Dim dr = DialogResult.OK

            If String.IsNullOrEmpty(filename) Then

                Try
                    Dim saveFileDialog As CommonFileDialog = _application.FileDialogs.GetSaveFileDialog(_theSet, True)

                    ' this used to be the FileName, but that was not correct, we don't want the path, the FileName must be the 
                    ' original name of the set prior to doing the save

                    Dim suggestedname As String = _theSet.Name

                    ' replace any illegal filename character with an underline to avoid bogus filenames
                    For Each invalidChar As Char In Path.GetInvalidFileNameChars()
                        ' Each invalid character becomes an underscore, so a set named "a/b:c" is
                        ' suggested as "a_b_c".
                        suggestedname = suggestedname.Replace(invalidChar.ToString(), "_")

                    Next

                    With saveFileDialog
                        .DefaultExtension = _application.Settings("Application", "SetSaveAsDialog").Get("LastFormat", "MCS")
                        Dim suggestedpath As String = _application.Settings("Application", "FileSaveAs").Get("SuggestedPath", "")
                        ' A configured SuggestedPath takes priority; otherwise the last folder
                        ' used is offered, defaulting to the user documents path followed by
                        ' "Images".
                        If String.IsNullOrWhiteSpace(suggestedpath) Then
                            .InitialDirectory = _application.Settings("Application", "SetSaveAsDialog").Get("InitialDirectory", _application.Path(mcPathType.MC_PATH_USERDOCS) & "Images")
                        Else
                            .InitialDirectory = suggestedpath
                        End If
                        .DefaultFileName = Path.GetFileNameWithoutExtension(suggestedname)
                        dr = .ShowDialog()
                        If dr = DialogResult.OK Then
                            filename = .FileName


                            ' Remembers the chosen folder as the next InitialDirectory for this
                            ' dialog.
                            _application.Settings("Application", "SetSaveAsDialog").Set("InitialDirectory", My.Computer.FileSystem.GetParentPath(filename))
                            If Not String.IsNullOrEmpty(filename) Then
                                filename = .FileName
                            End If
                        End If
                    End With
                Catch ex As Exception
                    My.Application.Log.WriteException(ex)
                    ' Dialog failures are logged here and then rethrown to the outer handler,
                    ' which logs them again.
                    Throw ex
                End Try
            End If

            ' A cancelled dialog leaves filename empty, so nothing is saved and the document keeps
            ' its file name.
            If Not String.IsNullOrEmpty(filename) Then

                Dim flags As mcssmSetSaveMode = GetImageSetSaveFlags()
                Dim fileInfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(filename)
                ' specifying the filename is necessary in the case the user wants to specify set subformat
                Dim fileExists As Boolean = fileInfo.Exists
                Dim fileName2 As String = fileInfo.Name
                Dim extentionDot As Integer = fileName2.LastIndexOf(".")
                ' Strips only the last extension, so "plate.v2.mcs" gives "plate.v2", and a name
                ' with no dot is used whole.
                Dim newNameBase As String = If(extentionDot >= 0, fileName2.Remove(extentionDot), fileName2)
                Dim startingNameBase As String = _theSet.Name

                Dim canSaveAsOption As Boolean = newNameBase = startingNameBase
                ' Saving to the original requires an existing target, a base name equal to the
                ' set's name, and an .mcs extension on the document's current _filename, which at
                ' this point is still the name from before this save.
                Dim saveToOriginal As Boolean = fileExists AndAlso canSaveAsOption AndAlso FormatCanSaveToOriginal
                If saveToOriginal Then
                    Dim sources As McImageSetSources = _theSet.GetSources()
                    Dim currentFrameUpdateCount As Integer = 0
                    ' Totals the frame update counters of all loaded sources; for example, sources
                    ' at 3 and 4 give 7.
                    For Each source As McImageSetSource In sources
                        Dim im As McImage = source.Image
                        If Not im Is Nothing Then
                            currentFrameUpdateCount = currentFrameUpdateCount + im.AllFramesUpdateCount
                        End If
                    Next
                    ' If the total has not grown since the last save (7 against a stored 7), no
                    ' options are passed; otherwise the new total is stored (7 replacing 5) and
                    ' the options are kept.
                    If currentFrameUpdateCount <= _frameUpdateCountAtLastSave Then
                        flags = 0
                    Else
                        _frameUpdateCountAtLastSave = currentFrameUpdateCount
                    End If
                End If
                ' The set is saved under the new base name, and its Modified flag is captured and
                ' restored around the rename so the rename itself does not change it.
                Dim modified = _theSet.Modified
                _theSet.Name = newNameBase
                _theSet.Modified = modified
                SetFiles.Save(_theSet, filename, "TIF", flags)
                _theSet.Name = startingNameBase
                ' Only a save to the original clears Modified; other saves restore the set's name
                ' and the flag value taken before the save.
                _theSet.Modified = IIf(saveToOriginal, False, modified)
                _filename = filename
                ' _filename now points at the new file, so later Save calls and the Flags check
                ' use it.
                _application.Ribbon.AddToRecentDocuments(filename)
                SaveAuditTrail(filename)
            End If

        Catch ex As Exception
            My.Application.Log.WriteException(ex)
            Throw ex
        Finally
            _application.SendSpecialNotify(mcSpecialNotifyCodes.MC_SPECIAL_COMMAND_FAILED, Nothing)
        End Try
    End Sub

    Public Property SetDocLocation() As IQL.Sets.McImageSetLocations
        Get
            Return _theSet.GetCurrentLocation()
        End Get
        Set(ByVal value As IQL.Sets.McImageSetLocations)
            _theSet.SetCurrentLocation(value)
        End Set
    End Property

    Public ReadOnly Property DataProvider As IMcDataProvider Implements IMcDocument.DataProvider
        Get
            If _dataProvider Is Nothing Then
                ' Created on first access and reused for the life of the document.
                _dataProvider = New McSetDocumentDataProvider
            End If
            Return _dataProvider
        End Get
    End Property

    Private Shared _getDataHistory As New List(Of String)
    ''' <summary>
    ''' SAVE is offered only for an existing file that is not an auto-recovered copy, while SAVEAS
    ''' and SAVE_TO_ORIGINAL depend on the engine reporting a compatible write format for the set.
    ''' </summary>
    Public ReadOnly Property Flags As mcDocumentFlags Implements IMcDocument.Flags
        Get
            Dim sfiles = Nothing
            Dim supportedExtensions = Nothing
            Dim docFlags As mcDocumentFlags = 0
            If Not String.IsNullOrEmpty(_filename) AndAlso My.Computer.FileSystem.FileExists(_filename) AndAlso Not ApplicationCommands.IsAutoRecovered(_filename) Then
                docFlags = mcDocumentFlags.MC_DOCFLAG_SAVE
            End If
            Dim ret = ApplicationOperators.ImageSetFiles(_application).GetCompatibleFileFormats(mcsfmSetFileMode.MC_SETFILE_MODE_WRITE, _theSet, 0, sfiles, supportedExtensions)

            ' A nonzero return is taken to mean that at least one write format fits this set.
            If ret <> 0 Then
                docFlags = docFlags Or mcDocumentFlags.MC_DOCFLAG_SAVEAS

                If Me.FormatCanSaveToOriginal Then
                    docFlags = docFlags Or mcDocumentFlags.MC_DOCFLAG_SAVE_TO_ORIGINAL
                End If

            End If
            Return docFlags
        End Get
    End Property

    Private ReadOnly Property FormatCanSaveToOriginal As Boolean
        Get
            Dim ext As String = Path.GetExtension(_filename)
            ' The comparison ignores case, so ".MCS" also qualifies; any other extension, or none,
            ' returns False.
            If ext.ToLower.EndsWith("mcs") Then
                Return True
            End If
            Return False
        End Get
    End Property
    Private Sub _theSet_SetChanged(ByVal ImageSet As McImageSet, ByVal ImageSetPropertyChanged As mcImageSetPropertyIDs) Handles _theSet.SetChanged

        Dim e As New DocumentPropertyChangedEventArgs
        ' Modified changes map to the document's modified property; a name change and every other
        ' set property are reported as a display-name change.
        Select Case ImageSetPropertyChanged
            Case mcImageSetPropertyIDs.MC_SETPROP_MODIFIED
                e.Property = DocumentPropertyChangedEventArgs.mcDocumentProperty.MC_DOCPROP_MODIFIED
                OnPropertyChanged(Me, e)
            Case mcImageSetPropertyIDs.MC_SETPROP_SET_NAME
                e.Property = DocumentPropertyChangedEventArgs.mcDocumentProperty.MC_DOCPROP_DISPLAY_NAME
                OnPropertyChanged(Me, e)
            Case Else
                e.Property = DocumentPropertyChangedEventArgs.mcDocumentProperty.MC_DOCPROP_DISPLAY_NAME
                OnPropertyChanged(Me, e)
        End Select

    End Sub


#Region "IMcAuditableDocument"

    Private _auditTrail As McAuditTrailBase
    Public ReadOnly Property AuditTrail As McAuditTrailBase Implements IMcAuditableDocument.AuditTrail
        Get
            ' Without a sidecar trail from SetupAuditTrail, a write-only trail is started in a new
            ' temporary file, which OnClose later deletes because it lacks the sidecar extension.
            If _auditTrail Is Nothing Then
                _auditTrail = New McAuditTrailBase(Me)
                _auditTrail.Open(My.Computer.FileSystem.GetTempFileName, FileAccess.Write)
            End If
            Return _auditTrail
        End Get
    End Property

    Private Const cAuditTrailExtension = ".audit.xml"

    Private Sub SetupAuditTrail()
        If Not String.IsNullOrEmpty(FileName) AndAlso My.Computer.FileSystem.FileExists(FileName & cAuditTrailExtension) Then
            _auditTrail = New McAuditTrailBase(Me)
            _auditTrail.Open(FileName & cAuditTrailExtension, FileAccess.ReadWrite)
        End If
    End Sub

    Private Sub SaveAuditTrail(ByVal filename As String)
        ' Documents that never created or opened a trail skip all audit handling on save.
        If _auditTrail Is Nothing Then Return
        Try
            ' first add to the audit trail
            If _application.AuditTrail.Enabled Then
                ' Recording is paused while the audit event executes, and the Using block resumes
                ' it even if Execute throws.
                Using mute As New PauseRecording
                    Dim e As New Commands.AuditTrail.AuditEvent
                    e.Input.Value = _theSet
                    e.Comment = String.Format(My.Resources.SetSavedTo, filename)
                    e.Execute()
                End Using
            End If

            ' The document trail is copied beside the saved file, for example plate.mcs.audit.xml,
            ' only when that setting is on, which it is not by default.
            If CBool(_application.Settings("Application", "AuditTrail").Get("EnableDocumentTrail", False)) Then
                _auditTrail.Save(filename & cAuditTrailExtension)
                _auditTrail.Close()
            End If

            ' if there's a no-longer needed audit trail get rid of it
            If Not _auditTrail Is Nothing Then
                My.Computer.FileSystem.DeleteFile(_auditTrail.Filename)
            End If
        Catch ex As Exception
            ' Audit failures are logged and swallowed, so they never make the save itself fail.
            My.Application.Log.WriteException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a boxed Boolean, and a missing location means the set's current location. Any
    ''' failure, such as a source image that is not an IMcImage2, is logged and gives False.
    ''' </summary>
    Public ReadOnly Property IsVeryLargeImageSetAtLocation(Optional ByVal location As IQL.Sets.McImageSetLocations = Nothing) As Object
        Get
            Try
                If location Is Nothing Then
                    location = SetDocLocation
                End If
                Dim Source As IQL.Sets.McImageSetSource
                Source = _theSet.GetSourceAtLocation(location, mcImageSetLocationMatchTypes.MC_SET_LOCATION_MATCH_GET_CLOSEST_RESOLUTION_IMAGE)
                Dim image = TryCast(Source.Image, IMcImage2)
                Dim state = image.ImageState(IQL.Application.Interop.McError.MC_ALL_FRAMES)
                If state.HasFlag(mcImageStateFlags.MC_IMAGESTATE_HAS_ASSOCIATED_LOCATION_IMAGES) Then
                    Return True
                End If
            Catch ex As Exception
                My.Application.Log.WriteException(ex)
            End Try
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Uses the same closest-resolution lookup and all-frames state test as
    ''' IsVeryLargeImageSetAtLocation, but returns the image itself, or Nothing when the flag is
    ''' absent or the lookup fails.
    ''' </summary>
    Public ReadOnly Property VeryLargeImageAtLocation(Optional ByVal location As IQL.Sets.McImageSetLocations = Nothing) As IMcImage2
        Get
            Try
                If location Is Nothing Then
                    location = SetDocLocation
                End If
                Dim Source As IQL.Sets.McImageSetSource
                Source = _theSet.GetSourceAtLocation(location, mcImageSetLocationMatchTypes.MC_SET_LOCATION_MATCH_GET_CLOSEST_RESOLUTION_IMAGE)
                Dim image = TryCast(Source.Image, IMcImage2)
                Dim state = image.ImageState(IQL.Application.Interop.McError.MC_ALL_FRAMES)
                If state.HasFlag(mcImageStateFlags.MC_IMAGESTATE_HAS_ASSOCIATED_LOCATION_IMAGES) Then
                    Return image
                End If
            Catch ex As Exception
                My.Application.Log.WriteException(ex)
            End Try
            Return Nothing
        End Get
    End Property
#End Region


    ''' <summary>
    ''' The default member: whether the set holds a very large image at the location.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal location As IQL.Sets.McImageSetLocations) As Object
        Get
            ' Passes the location straight through, so indexing the document with a location gives
            ' the same boxed Boolean.
            Return IsVeryLargeImageSetAtLocation(location)
        End Get
    End Property

#Region "IMcMovableDocument"
    Public Function Move(ByVal destination As String, ByVal overwrite As Boolean) As Boolean Implements IMcMovableDocument.Move
        ' Only the document's recorded file name changes; no file is touched, and the method
        ' returns False.
        _filename = destination
        Return False
    End Function
#End Region
End Class
