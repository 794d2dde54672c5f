' Wraps one engine image as an application document. It forwards name, description and the
' modified state to the image, passes image property changes and undo-stack events on to the
' document's own event and to the application's Undo/Redo commands, and keeps an audit trail that
' is loaded from a TIFF tag or a sidecar file and written back when the image saves. It also
' implements a three-step writer. PreWrite runs first: it fires BeforeSave, picks the file to
' write, and stores the stream's settings and tags in private fields. Write then replays those
' fields on a new stream when it runs on an MTA thread. PostWrite finally updates the stream's
' path and flags and fires AfterSave. `_autoSaving` and the captured fields are shared across
' those calls, so one write must finish before the next PreWrite starts.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Commands.AuditTrail
Imports QuavoFen.IQL.IO
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL
Imports QuavoFen.IQL.Operators
Imports System.IO
Imports System.Threading

Public Class McImageDocument
    Implements IMcDocument, _
        IMcAuditableDocument, _
        IMcDocumentWriter

    ''' <summary>
    ''' Raised only through OnPropertyChanged; `_data_PropertyChanged` raises it with the Optical or
    ''' Data kind.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As DocumentPropertyChangedEventArgs) Implements IMcDocument.PropertyChanged
    Private Property _sourceImage As Object
    ''' <summary>
    ''' Friend, so other code in the assembly can raise the document event with a sender of its
    ''' choice.
    ''' </summary>
    Friend Sub OnPropertyChanged(ByVal sender As Object, ByVal e As DocumentPropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    Private _application As McApplication
    ''' <summary>
    ''' WithEvents, so the image's BeforeClose, Save and PropertyChanged events reach the handlers
    ''' below; setting the field to Nothing unhooks them.
    ''' </summary>
    Private WithEvents _data As Engine.McImage
    ''' <summary>
    ''' Taken from the image in the constructor; its Push, Undo and Redo notifications keep the
    ''' Undo/Redo commands in step.
    ''' </summary>
    Private WithEvents _undoStack As Engine.McUndoStack
    Private _dataProvider As McImageDocumentDataProvider
    ''' <summary>
    ''' WinForms timer, so its Tick runs on the UI message loop after the constructor has returned
    ''' rather than inside it.
    ''' </summary>
    Private WithEvents _openTimer As New System.Windows.Forms.Timer()
    Private _auditTrail As McAuditTrailBase
    ''' <summary>
    ''' Appended to the full file name, so "img.tif" gets the sidecar "img.tif.audit.xml".
    ''' </summary>
    Const cAuditTrailExtension As String = ".audit.xml"
    ''' <summary>
    ''' Set by PreWrite from the AutoRecover flag and cleared in PostWrite's Finally for
    ''' auto-recover writes; it selects the PreSchedule branch and makes AutoRecoverSaveNeeded
    ''' return False while set.
    ''' </summary>
    Private _autoSaving As Boolean = False

    ''' <summary>
    ''' Leaves `_application` and `_data` as Nothing, so members that dereference them need the
    ''' two-argument constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal application As McApplication, _
                   ByVal data As Engine.McImage)

        _application = application

        ' `_data` must be assigned before SetupAudiTrail, which reads FileName and the file
        ' operator from the image.
        _data = data
        _undoStack = _data.UndoStack
        ' Created lazily by the DataProvider property.
        _dataProvider = Nothing

        SetupAudiTrail()

        ' With automatic signing on, the signature is taken on the first timer tick instead of
        ' inside the constructor.
        If CType(_application.Settings("Application", "AuditTrail").Get("AutoImageSignature", _
                                                                    False), Boolean) = True Then
            _openTimer.Interval = 1
            _openTimer.Start()
        End If

    End Sub
    ''' <summary>
    ''' Runs the signature once: the timer is stopped and the field cleared, which also unhooks this
    ''' handler. If `_data` is still Nothing, the timer keeps ticking and tries again.
    ''' </summary>
    Private Sub _openTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _openTimer.Tick
        If Not _data Is Nothing Then
            _openTimer.Stop()
            _openTimer = Nothing
            Dim cmd = New ImageSignature()
            cmd.Input.Value = _data
            cmd.Execute()
        End If
    End Sub
    Public ReadOnly Property Data As Object Implements IMcDocument.Data
        Get
            Return _data
        End Get
    End Property

    ''' <summary>
    ''' Nothing for an enum is its zero value, so callers always get the default mcDocumentType.
    ''' </summary>
    Public ReadOnly Property DataType As mcDocumentType Implements IMcDocument.DataType
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Compares with the exact runtime type, so asking a subclass instance for McImageDocument
    ''' returns Nothing. Asking for McImage returns the wrapped image, any other type returns
    ''' Nothing, and `parms` is never read.
    ''' </summary>
    Public Function GetData(ByVal type As System.Type, _
                            ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As Object Implements IMcDocument.GetData
        If type.Equals(Me.GetType()) Then
            Return Me
        ElseIf type Is GetType(Engine.McImage) Then
            Return _data
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' These getters cast `_data` and so cannot be used after OnClose has cleared it.
    ''' </summary>
    Public ReadOnly Property Description As String Implements IMcDocument.Description
        Get
            Return CType(_data, Engine.IMcImage).Description
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IMcDocument.Name
        Get
            Return CType(_data, Engine.IMcImage).Name
        End Get
    End Property

    Public ReadOnly Property DisplayName As String Implements IMcDocument.DisplayName
        Get
            Return CType(_data, Engine.IMcImage).DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Handles close requests that start from the image itself. On an STA thread it asks the
    ''' document collection whether closing is allowed and clears the modified flag once it is. On
    ''' other threads `bCancel` is left as the caller passed it.
    ''' </summary>
    Private Sub _data_BeforeClose(ByVal Image As McImage, ByRef bCancel As Boolean) Handles _data.BeforeClose
        If Thread.CurrentThread.GetApartmentState = ApartmentState.STA Then
            bCancel = Not _application.Documents.CanClose(Me)
            If Not bCancel Then
                Image.Modified(True) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as `_data_BeforeClose`, but for a close requested through the document interface.
    ''' </summary>
    Public Sub OnBeforeClose(ByRef Cancel As Boolean) Implements IMcDocument.OnBeforeClose
        If Thread.CurrentThread.GetApartmentState = ApartmentState.STA Then
            Cancel = Not _application.Documents.CanClose(Me)
            If Not Cancel Then
                _data.Modified(True) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the image first, then drops both WithEvents references, so no further image or undo
    ''' events reach this document.
    ''' </summary>
    Public Sub OnClose() Implements IMcDocument.OnClose
        CType(_data, IMcImage).Close()
        _data = Nothing
        _undoStack = Nothing
    End Sub


    ''' <summary>
    ''' Prefers the path of the image's "File" child object. If that is missing or gives an empty
    ''' path, it falls back to the image's "FileName" property. An image with neither yields "", and
    ''' any exception also yields "".
    ''' </summary>
    Public Overridable ReadOnly Property FileName As String Implements IMcDocument.FileName
        Get
            Try
                Dim fullPath = ""
                If _application.McObjects("File", _application.McObject(_data)) IsNot Nothing Then
                    fullPath = ImageOperators.File(_data).FullPathName
                End If
                If String.IsNullOrEmpty(fullPath) AndAlso _data.Properties.Exists("FileName") Then
                    fullPath = CStr(_data.Properties.Item("FileName"))
                End If
                Return fullPath
            Catch ex As Exception
            End Try
            Return ""
        End Get
    End Property

    Public Property Modified As Boolean Implements IMcDocument.Modified
        Get
            Return _data.Modified(True)
        End Get
        Set(ByVal value As Boolean)
            _data.Modified(True) = value
        End Set
    End Property
    ''' <summary>
    ''' Enables "Window.File" only when FileName names a file that exists. A File object with an
    ''' empty path still ends up disabled, because FileExists("") is false.
    ''' </summary>
    Public Sub OnActivate()
        If String.IsNullOrEmpty(FileName) = False OrElse _
            _application.McObjects("File", _application.McObject(Data)) IsNot Nothing Then
            If My.Computer.FileSystem.FileExists(FileName) Then
                _application.Commands.Enable("Window.File", True)
            Else
                _application.Commands.Enable("Window.File", False)
            End If
        Else
            _application.Commands.Enable("Window.File", False)
        End If
    End Sub


#Region "Data Methods"

    ''' <summary>
    ''' Created on first access and reused afterwards.
    ''' </summary>
    Public ReadOnly Property DataProvider As IMcDataProvider Implements IMcDocument.DataProvider
        Get
            If _dataProvider Is Nothing Then
                _dataProvider = New McImageDocumentDataProvider()
            End If
            Return _dataProvider
        End Get
    End Property

    ''' <summary>
    ''' Builds the flags from zero (Nothing). Dirty is set for an existing file that was not
    ''' auto-recovered. Saveable is set when the file operator reports a nonzero result for
    ''' write-only formats. Fileable is added only under Saveable, when a path is set and an
    ''' existing file can be opened for writing. A read-only existing file therefore gets Saveable
    ''' but not Fileable.
    ''' </summary>
    Public ReadOnly Property Flags As mcDocumentFlags Implements IMcDocument.Flags
        Get
            Dim formats As Object = Nothing
            Dim extensions As Object = Nothing
            Dim retValue As mcDocumentFlags = Nothing

            If String.IsNullOrEmpty(ImageOperators.File(_data).FullPathName) = False AndAlso My.Computer.FileSystem.FileExists(ImageOperators.File(_data).FullPathName) AndAlso QuavoFen.Commands.ApplicationCommands.IsAutoRecovered(ImageOperators.File(_data).FullPathName) = False Then
                retValue = mcDocumentFlags.Dirty
            End If

            If ImageOperators.File(_data).GetCompatibleFileFormats(mcfmFileMode.mcfmFileMode_WriteOnly, _data, 0, formats, extensions) <> 0 Then
                retValue = retValue Or mcDocumentFlags.Saveable

                Try
                    If String.IsNullOrEmpty(ImageOperators.File(_data).FullPathName) = False Then
                        ' The probe runs only when the file exists, so OpenOrCreate never creates
                        ' a new file here; a failed open leaves Fileable off.
                        If My.Computer.FileSystem.FileExists(ImageOperators.File(_data).FullPathName) Then
                            Dim reader As New FileStream(ImageOperators.File(_data).FullPathName, FileMode.OpenOrCreate, FileAccess.Write)
                            reader.Close()
                            reader.Dispose()
                        End If
                        retValue = retValue Or mcDocumentFlags.Fileable
                    End If
                Catch e As Exception

                End Try
            End If

            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' Reads the `_undoStack` field, not the parameter, and logs any failure instead of letting it
    ''' reach the undo operation.
    ''' </summary>
    Private Sub _undoStack_PushDone(ByVal UndoStack As Engine.McUndoStack) Handles _undoStack.PushDone
        Try
            _application.Commands("Application.Window.Undo").Enabled = _undoStack.CanUndo
            _application.Commands("Application.Window.Redo").Enabled = _undoStack.CanRedo
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Redo and undo reuse the same command refresh.
    ''' </summary>
    Private Sub _undoStack_RedoDone(ByVal UndoStack As Engine.McUndoStack) Handles _undoStack.RedoDone
        _undoStack_PushDone(UndoStack)
    End Sub

    Private Sub _undoStack_UndoDone(ByVal UndoStack As Engine.McUndoStack) Handles _undoStack.UndoDone
        _undoStack_PushDone(UndoStack)
    End Sub

    ''' <summary>
    ''' Maps raw image property ids to document property kinds. Ids not listed are ignored and raise
    ''' no document event.
    ''' </summary>
    Private Sub _data_PropertyChanged(ByVal Image As Engine.McImage, ByVal [Property] As Integer) Handles _data.PropertyChanged
        Dim args = New DocumentPropertyChangedEventArgs()
        Select Case [Property]
            Case 5105, 5130 ' mcImagePropertyBitsPerPixel, mcImagePropertyOptical 
                args.Property = DocumentPropertyChangedEventArgs.mcDocumentProperty.Optical
                OnPropertyChanged(Me, args)
            Case 5102 'mcImagePropertyScalingParams
                Try
                    ' True when the buffered bit is among the image's state flags; in that state
                    ' the frame refresh below is skipped.
                    Dim isUpdating As Boolean = (CType(_data, Engine.IMcImage2).ImageState(mcImageStateFlags.mcImageStateAllFlags) And mcImageStateFlags.mcImageStateBuffered) = mcImageStateFlags.mcImageStateBuffered
                    ' The refresh needs an unbuffered, modified image whose file operator has a
                    ' SubClass.
                    If isUpdating = False AndAlso Not _data Is Nothing AndAlso _data.Modified(True) Then
                        If Not ImageOperators.File(_data) Is Nothing AndAlso Not ImageOperators.File(_data).SubClass Is Nothing Then
                            Dim nFrames = _data.FrameCount
                            ' All frames are touched inside one update block. For FrameCount 3,
                            ' frames 0, 1 and 2 each get a GetPixel at (0,0) and then
                            ' SignalImageChanged.
                            _data.BeginEndUpdateBlock(True)
                            For nFrame = 0 To nFrames - 1
                                Dim ignore = Nothing
                                _data.GetPixel(ignore, 0, 0, nFrame)
                                _data.SignalImageChanged(nFrame)
                            Next nFrame

                            Dim hasMcObject = TryCast(_data, IMcHasObject)
                            Dim mockOpObject = hasMcObject.McObject
                            ' The temp-processing user flag is set only around the call that
                            ' closes the update block, and is reset to Nothing right after it.
                            mockOpObject.UserFlags(mcobjUserFlags.mcobjUserFlagTempProcessing) = mcobjUserFlags.mcobjUserFlagTempProcessing
                            _data.BeginEndUpdateBlock(False)
                            mockOpObject.UserFlags(mcobjUserFlags.mcobjUserFlagTempProcessing) = Nothing
                            mockOpObject = Nothing
                            hasMcObject = Nothing
                        End If
                    End If
                Catch ex As Exception
                    My.Application.Log.WriteException(ex)
                End Try
                ' Raised even when the refresh was skipped or threw, since the catch only logs.
                args.Property = DocumentPropertyChangedEventArgs.mcDocumentProperty.Data
                OnPropertyChanged(Me, args)
        End Select
    End Sub

#End Region

#Region "Audit Trail Methods"

    ''' <summary>
    ''' Read from the image each time, so it is Nothing once OnClose has cleared `_data`.
    ''' </summary>
    Public ReadOnly Property UndoStack As Engine.McUndoStack Implements IMcDocument.UndoStack
        Get
            If Not _data Is Nothing Then
                Return _data.UndoStack
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Creates a trail on first use when SetupAudiTrail loaded none, backed by a new temp file
    ''' opened for writing.
    ''' </summary>
    Public ReadOnly Property AuditTrail As McAuditTrailBase Implements IMcAuditableDocument.AuditTrail
        Get
            If _auditTrail Is Nothing Then
                _auditTrail = New McAuditTrailBase(Me)
                _auditTrail.Open(My.Computer.FileSystem.GetTempFileName, System.IO.FileAccess.Write)
            End If
            Return _auditTrail
        End Get
    End Property

    ''' <summary>
    ''' Runs only for a document with a file name. An audit-trail tag embedded in a TIFF-like file
    ''' takes priority, and the `.audit.xml` sidecar is used only if no tag text was found.
    ''' </summary>
    Private Sub SetupAudiTrail()
        If Not String.IsNullOrEmpty(FileName) Then
            If _application.McObjects("File", _application.McObject(_data)) IsNot Nothing Then
                Dim tiffStream = ImageOperators.File(_data)
                If Not String.IsNullOrEmpty(tiffStream.FullPathName) AndAlso ((tiffStream.FormatCharacteristics And mcsfStreamFormatCharacteristics.mcsfFormatCharacteristicUseAsTif) = mcsfStreamFormatCharacteristics.mcsfFormatCharacteristicUseAsTif) Then
                    Dim xml As String = Nothing
                    Try
                        ' An already open stream is read as it is. A closed one is opened
                        ' read-only and closed again in Finally, so its open state is left as it
                        ' was found.
                        If tiffStream.IsOpen Then
                            xml = tiffStream.TagValue(mcctSTREAMTAGS.mcctSTREAMTAGS_audittrail)
                        Else
                            tiffStream.Open(, mcfmFileMode.mcfmFileMode_ReadOnly)
                            Try
                                xml = tiffStream.TagValue(mcctSTREAMTAGS.mcctSTREAMTAGS_audittrail)
                            Finally
                                tiffStream.Close()
                            End Try
                        End If
                    Catch ex As Exception

                    End Try

                    ' Embedded XML is copied to a temp file so the trail has a file to open
                    ' read-write; Return skips the sidecar.
                    If Not String.IsNullOrEmpty(xml) Then
                        Dim tempName = My.Computer.FileSystem.GetTempFileName
                        My.Computer.FileSystem.WriteAllText(tempName, xml, False)
                        _auditTrail = New McAuditTrailBase(Me)
                        _auditTrail.Open(tempName, System.IO.FileAccess.ReadWrite)
                        Return
                    End If
                End If
            End If

            If My.Computer.FileSystem.FileExists(FileName & cAuditTrailExtension) Then
                _auditTrail = New McAuditTrailBase(Me)
                _auditTrail.Open(FileName & cAuditTrailExtension, System.IO.FileAccess.ReadWrite)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Signs first when automatic signing is on, even when there is no trail. The rest needs a
    ''' trail and a destination McStream with a path.
    ''' </summary>
    Private Sub _data_Save(ByVal Image As McImage, ByVal Stream As Object) Handles _data.Save
        If CType(_application.Settings("Application", "AuditTrail").Get("AutoImageSignature", _
                                                                   False), Boolean) = True Then
            Dim cmd = New ImageSignature()
            cmd.Input.Value = _data
            cmd.Execute()
        End If

        If _auditTrail Is Nothing Then
            Return
        End If

        Try
            Dim destination = TryCast(Stream, McStream)
            If destination Is Nothing OrElse String.IsNullOrEmpty(destination.FullPathName) Then
                Return
            End If

            ' Logs the save target as an audit event while a PauseRecording scope is active; the
            ' scope ends at End Using.
            If _application.AuditTrail.Enabled Then
                Using pause = New PauseRecording(Nothing)
                    Dim cmd As New AuditEvent()
                    cmd.Input.Value = _data
                    cmd.Comment = String.Format(My.Resources.ImageSavedTo, destination.FullPathName)
                    cmd.Execute()
                End Using
            End If

            If CType(_application.Settings("Application", "AuditTrail").Get("EnableDocumentTrail", _
                                                                            False), Boolean) = True Then
                ' Embedding needs both the setting and a destination whose format characteristics
                ' include use-as-TIFF. Otherwise the trail is saved as a sidecar next to the
                ' destination.
                If _application.Settings("Application", "AuditTrail").Get("EmbedDocumentTrail", _
                                                                                False) _
                                                                                And (destination.FormatCharacteristics _
                                                                                And mcsfStreamFormatCharacteristics.mcsfFormatCharacteristicUseAsTif) _
                                                                                = mcsfStreamFormatCharacteristics.mcsfFormatCharacteristicUseAsTif Then
                    ' The trail is closed before its file is read, so the text read reflects the
                    ' closed file.
                    _auditTrail.Close()
                    destination.AddTag(mcTiffTagDataType.mcTiffTagDTypeString, mcctSTREAMTAGS.mcctSTREAMTAGS_audittrail)
                    destination.TagValue(mcctSTREAMTAGS.mcctSTREAMTAGS_audittrail) = _
                        My.Computer.FileSystem.ReadAllText(_auditTrail.Filename)
                Else
                    SaveAudiTrail(destination.FullPathName & cAuditTrailExtension)
                    _auditTrail.Close()
                End If

                ' In both branches, the file that backs the trail is deleted after the trail has
                ' been embedded or saved elsewhere.
                If Not _auditTrail Is Nothing Then
                    My.Computer.FileSystem.DeleteFile(_auditTrail.Filename)
                End If
            End If

        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no trail exists.
    ''' </summary>
    Private Sub SaveAudiTrail(ByVal filename As String)
        If _auditTrail Is Nothing Then
            Return
        End If

        _auditTrail.Save(filename)
    End Sub

#End Region

#Region "Serialization Interface Implementation"
    ''' <summary>
    ''' Saves in place when a file name exists, or when prompting is enabled. The in-place target is
    ''' first probed for write access. A failed probe, including one on an empty name, goes to
    ''' SaveAs with an empty name. Otherwise the image's own Save is called.
    ''' </summary>
    Public Sub Save() Implements IMcDocument.Save
        Try
            If Not (FileName = "" AndAlso _application.Settings("Application", "Saving").Get("PromptForFilename", True) = False) Then
                Try
                    Dim fileStream As FileStream = New FileStream(FileName, FileMode.OpenOrCreate, FileAccess.Write)
                    fileStream.Close()
                    fileStream.Dispose()
                Catch e As Exception
                    SaveAs()
                    Return
                End Try
                CType(_data, IMcDocument).Save()
            Else
                ' With no file name and prompting off, the image is stored under the application's
                ' unnamed-saves folder, which is created if needed.
                Dim safeName As String
                Dim saveFolder = _application.Path & My.Resources.UnnamedSaves
                If Not My.Computer.FileSystem.DirectoryExists(saveFolder) Then
                    My.Computer.FileSystem.CreateDirectory(saveFolder)
                End If

                ' Strip invalid characters
                safeName = DisplayName
                For Each c In Path.GetInvalidFileNameChars()
                    safeName = safeName.Replace(c.ToString(), "")
                Next

                ' A name such as "a.b" already has the extension ".b", so ".tif" is added only
                ' when there is no extension at all.
                If System.IO.Path.GetExtension(safeName) = "" Then
                    safeName = safeName & ".tif"
                End If

                saveFolder = saveFolder & "\" & safeName
                If My.Computer.FileSystem.FileExists(saveFolder) Then
                    ' Numbering starts at 2 because `i` is incremented before use. If "Image
                    ' 1.tif" exists, "Image 1(2).tif" is tried, then "(3)", and so on.
                    Dim i = 1
                    Dim ext = System.IO.Path.GetExtension(safeName)
                    safeName = System.IO.Path.GetFileNameWithoutExtension(safeName)
                    While My.Computer.FileSystem.FileExists(saveFolder)
                        i = i + 1
                        saveFolder = String.Format("{0}\{1}({2}){3}", _
                                                    _application.Path & My.Resources.UnnamedSaves, _
                                                    safeName, _
                                                    i, _
                                                    ext)
                    End While
                End If

                SaveAs(saveFolder)

                ' Only the unnamed-save path adds the file to the recent-documents list.
                _application.Ribbon.AddToRecentDocuments(New String() {(saveFolder)})

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overridable Sub Reload() Implements IMcDocument.Reload
        _data.Reload()
    End Sub

    ''' <summary>
    ''' On an STA thread with a name, a throwaway McStream is opened on the target to learn whether
    ''' its format is lossy. For a lossless format with no AOI cropping, the file operator's format
    ''' becomes the extension without its dot ("out.png" gives "png"). Probe errors are ignored, and
    ''' `_data.SaveAs` runs in every case.
    ''' </summary>
    Public Sub SaveAs(Optional ByVal filename As String = "") Implements IMcDocument.SaveAs
        If Thread.CurrentThread.GetApartmentState = ApartmentState.STA AndAlso Not String.IsNullOrEmpty(filename) Then
            Dim bCropToAoi = CType(McApplication.ThisApplication.Settings("Application", "FileFormats").Get("CropToAOI", False), Boolean)
            Try
                Dim stream = New McStream()
                stream.Open(filename, mcfmFileMode.mcfmFileMode_WriteOnly)
                stream.Close()
                If Not stream.IsLossy AndAlso Not bCropToAoi Then
                    ImageOperators.File(_data).Format = Path.GetExtension(filename).Trim("."c)
                End If
            Catch e As Exception
            End Try
        End If
        _data.SaveAs(filename)
    End Sub

#Region " IMcDocumentWriter Implementation"
    ''' <summary>
    ''' Chooses which sink method FireSaveEvent calls.
    ''' </summary>
    Enum SaveEvent
        BeforeSave
        Save
        AfterSave
    End Enum

    ''' <summary>
    ''' Accepts either a document or an image. A missing or non-string destination is filled from
    ''' the controller's prompt and written back through the ByRef parameter.
    ''' </summary>
    Function PreWrite(ByVal source As Object, ByRef destination As Object, ByVal flags As mcDocumentWritingFlags) As ThreadAffinity Implements IMcDocumentWriter.PreWrite
        If TypeOf (source) Is IMcDocument Then
            source = (TryCast(source, IMcDocument)).Data
        End If

        Dim image = TryCast(source, Engine.McImage)
        Dim targetName = TryCast(destination, String)
        If String.IsNullOrEmpty(targetName) Then
            targetName = McImageController.ThisController.PromptForFilename(image)
            destination = targetName
        End If

        If image IsNot Nothing AndAlso Not String.IsNullOrEmpty(targetName) Then
            ' Reset before each write; PreSchedule sets it again on the non-auto-save path.
            _lossy = False
            Dim cancel As Boolean = False
            FireSaveEvent(image, McImageDocument.SaveEvent.BeforeSave, targetName, cancel)
            ' A BeforeSave cancel clears the destination and returns None, so nothing is
            ' scheduled.
            If cancel Then
                destination = Nothing
                Return ThreadAffinity.None
            End If
            _autoSaving = flags.HasFlag(mcDocumentWritingFlags.AutoRecover)
            ' PreSchedule captures the state that Write and PostWrite later use; UserInterface is
            ' returned only when it has run.
            PreSchedule(image, targetName, flags)
            Return ThreadAffinity.UserInterface
        End If

        Return ThreadAffinity.None
    End Function

    ''' <summary>
    ''' Chooses `_filename` and records the stream settings and tags that Write replays on its own
    ''' stream. Errors are logged and swallowed, so PreWrite still reports UserInterface when this
    ''' step fails.
    ''' </summary>
    Private Sub PreSchedule(ByVal image As Engine.McImage, ByVal filename As String, ByVal flags As mcDocumentWritingFlags)
        If image Is Nothing Then
            Return
        End If

        Try
            If flags.HasFlag(mcDocumentWritingFlags.CopyTo) Or flags.HasFlag(mcDocumentWritingFlags.AutoRecover) Then
                ' if we are copying, we should copy the actual file so lets not interrupt anything ...
                _filename = filename
            Else
                ' Let's just prewrite to the file it is already in if we can ... that saves time ...
                _filename = Nothing
                For frame = 0 To image.FrameCount - 1
                    If CType(image.PixelBuffer, IMcPixelBuffer).GetBufferStatus(frame).HasFlag(mcPixelBufferStatusFlags.mcPixelBufferStatusDiscarded) Then
                        ' GetTempFileName creates an empty temp file. Write later copies it over
                        ' the real destination and deletes it.
                        _filename = My.Computer.FileSystem.GetTempFileName()
                        Exit For ' Cannot save to the original file.
                    End If
                Next

                If String.IsNullOrEmpty(_filename) Then
                    _filename = filename
                End If
            End If

            Dim stream = ImageOperators.File(image)
            Dim dispatch As New DispatchWrapper(Nothing)
            ' Kept so the auto-save path can set the stream back as the synchronize-with-caller
            ' child afterwards.
            Dim oldStream As McStream = stream
            Dim hasObject As IMcHasObject = CType(image, IMcHasObject)
            ' Kept so the non-auto-save path can restore the stream's path after opening it on
            ' `_filename`.
            Dim imageFullPathName = stream.FullPathName

            _cropToAoi = CType(McApplication.ThisApplication.Settings("Application", "FileFormats").Get("CropToAOI", False), Boolean)

            ' Cropping to the AOI applies only to CopyTo writes that are not auto-recover; every
            ' other write has the flag cleared.
            If flags.HasFlag(mcDocumentWritingFlags.CopyTo) AndAlso Not flags.HasFlag(mcDocumentWritingFlags.AutoRecover) AndAlso _cropToAoi Then
                stream.Flags = stream.Flags Or mcsfStreamFlags.mcsfCopyToCropToAoi 'Crop to AOI
            Else
                stream.Flags = stream.Flags And Not mcsfStreamFlags.mcsfCopyToCropToAoi 'Do not crop to AOI
            End If

            ' Normal save: the flags, compression and first additional format option are recorded.
            ' GetAdditionalOptions may rewrite OptionNumber, and only a non-negative result counts
            ' as an option whose id and current value are kept.
            If _autoSaving = False Then
                _flags = stream.Flags
                Try
                    _compression = stream.Compression
                    Dim oFlags As New McImageController.StreamOptionsDescriptor()
                    oFlags.OptionNumber = -1
                    stream.GetAdditionalOptions(oFlags.OptionNumber, stream.Format, mcfmFileMode.mcfmFileMode_WriteOnly, oFlags.OptionDescription, oFlags.OptionValueType, oFlags.OptionGuiType, oFlags.OptionValueMin, oFlags.OptionValueMax, oFlags.OptionValueDefault, oFlags.OptionPropertyId)
                    If oFlags.OptionNumber >= 0 Then
                        _optionId = oFlags.OptionPropertyId
                        _optionValue = stream.Attributes(_optionId)
                    Else
                        _optionId = Nothing
                    End If
                Catch ex As Exception
                    My.Application.Log.WriteException(ex)
                End Try

                ' Opening on `_filename` settles the format and lossiness that Write and PostWrite
                ' use.
                stream.Open(_filename, mcfmFileMode.mcfmFileMode_WriteOnly)
                _format = stream.Format
                _lossy = stream.IsLossy
            Else
                ' Auto-save uses a fixed "tif" format with no compression and no extra option,
                ' after the synchronize-with-caller child is set to an empty dispatch wrapper.
                hasObject.ValueOfChild(mcctAttributeID.mcctAttrSynchronizeWithCaller) = dispatch
                stream = ImageOperators.File(image)
                _flags = stream.Flags
                _compression = mcsfStreamCompression.mcsfStreamCompressionNone
                _optionId = Nothing
                stream.Open(_filename, mcfmFileMode.mcfmFileMode_WriteOnly)
                _format = "tif"
            End If

            ' Save sinks run while the stream is open on `_filename`.
            FireSaveEvent(image, McImageDocument.SaveEvent.Save, Nothing, False)

            ' Store away all the tags - ignore the fact that some may be images.
            _tagValues.Clear()
            ' Tags that are missing or Nothing are left out of `_tagValues`.
            StoreTag(stream, mcctSTREAMTAGS.mcctSTREAMTAGS_ExifIFD)
            StoreTag(stream, mcctSTREAMTAGS.mcctSTREAMTAGS_GPSIFD)
            StoreTag(stream, mcctSTREAMTAGS.mcctSTREAMTAGS_IJIDescription)
            StoreTag(stream, mcctSTREAMTAGS.mcctSTREAMTAGS_IJIMetadataByteCounts)
            StoreTag(stream, mcctSTREAMTAGS.mcctSTREAMTAGS_IJIMetadata)
            StoreTag(stream, mcctSTREAMTAGS.mcctSTREAMTAGS_MicroManager)
            StoreTag(stream, mcctSTREAMTAGS.mcctSTREAMTAGS_MetaMorph)
            StoreTag(stream, mcctSTREAMTAGS.mcctSTREAMTAGS_audittrail)

            Try
                ' Software is kept with the other tags, so Write adds it as a string tag.
                If Not String.IsNullOrEmpty(stream.Software) Then
                    _tagValues(mcctSTREAMTAGS.mcctSTREAMTAGS_Software) = stream.Software
                End If
            Catch ex As Exception
                My.Application.Log.WriteException(ex)
            End Try

            stream.Close()

            ' Auto-save sets the child to the dispatch wrapper again, then back to the original
            ' stream.
            If _autoSaving Then
                hasObject.ValueOfChild(mcctAttributeID.mcctAttrSynchronizeWithCaller) = dispatch
                hasObject.ValueOfChild(mcctAttributeID.mcctAttrSynchronizeWithCaller) = oldStream
            Else
                ' Restore properties that we changed for actual save
                stream.FullPathName = imageFullPathName
            End If
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The file Write actually writes: either the real target, or a temp file that Write copies to
    ''' the target.
    ''' </summary>
    Private _filename As String
    Private _format As String

    ''' <summary>
    ''' Notifies sinks on the image first, then on the application's image collection. Both rounds
    ''' get the same ByRef `cancel`, so PreWrite sees the value the last sink left.
    ''' </summary>
    Private Sub FireSaveEvent(ByVal image As Engine.McImage, ByVal e As McImageDocument.SaveEvent, Optional filename As Object = Nothing, Optional ByRef cancel As Boolean = False)
        FireSaveEvent(image, image, e, filename, cancel)
        FireSaveEvent(_application.Images, image, e, filename, cancel)
    End Sub

    ''' <summary>
    ''' `source` must implement IConnectionPointContainer, since DirectCast throws otherwise. Every
    ''' connection point and connection is walked one at a time, and Next returning 0 means an item
    ''' was fetched. Only sinks of type `DIMcImageEvents_SinkHelper` whose delegate for the event is
    ''' set get called. An exception from one sink is swallowed and the walk continues.
    ''' </summary>
    Private Sub FireSaveEvent(ByVal source As Object, ByVal image As Engine.McImage, ByVal e As McImageDocument.SaveEvent, Optional filename As Object = Nothing, Optional ByRef cancel As Boolean = False)
        Dim cp = DirectCast(source, IConnectionPointContainer)
        Dim enumCP As IEnumConnectionPoints = Nothing
        cp.EnumConnectionPoints(enumCP)
        Dim pCP(0) As IConnectionPoint
        ' Four bytes of unmanaged memory receive the fetched count from both enumerators; they are
        ' freed in Finally.
        Dim fetched As IntPtr = Marshal.AllocHGlobal(4)
        Try
        While enumCP.Next(1, pCP, fetched) = 0
            Dim enumConnections As IEnumConnections = Nothing
            pCP(0).EnumConnections(enumConnections)
            Dim lIndex = 1
            Dim pData() As ComTypes.CONNECTDATA = {New ComTypes.CONNECTDATA}
            While enumConnections.Next(lIndex, pData, fetched) = 0
                Try
                    Dim helper = TryCast(pData(0).pUnk, DIMcImageEvents_SinkHelper)
                    If helper IsNot Nothing Then
                        If e = McImageDocument.SaveEvent.BeforeSave AndAlso Not helper.m_BeforeSaveDelegate Is Nothing Then
                            helper.BeforeSave(image, filename, False, cancel)
                        End If
                        If e = McImageDocument.SaveEvent.Save AndAlso Not helper.m_SaveDelegate Is Nothing Then
                            helper.Save(image, ImageOperators.File(image))
                        End If
                        If e = McImageDocument.SaveEvent.AfterSave AndAlso Not helper.m_AfterSaveDelegate Is Nothing Then
                            helper.AfterSave(image, ImageOperators.File(image))
                        End If
                    End If
                Catch
                End Try
            End While
        End While
        Finally
            Marshal.FreeHGlobal(fetched)
        End Try
    End Sub

    ''' <summary>
    ''' A later StoreTag for the same key overwrites the earlier value.
    ''' </summary>
    Protected Sub StoreTag(ByVal stream As McStream, ByVal tag As mcctSTREAMTAGS)
        Try
            Dim tagValue = stream.TagValue(tag)
            If tagValue IsNot Nothing Then
                _tagValues(tag) = tagValue
            End If
        Catch ex As Exception
            ' Trying to get a tag that may not exist (or caught in a view as an active document - has no orginal stream)
        End Try
    End Sub

    ''' <summary>
    ''' Captured by PreSchedule and replayed by Write. `_lossy` and `_cropToAoi` also decide what
    ''' PostWrite changes.
    ''' </summary>
    Private _flags As mcsfStreamFlags
    Private _compression As Integer
    Private _optionId As Integer
    Private _optionValue As Object
    Private _lossy As Boolean
    Private _cropToAoi As Boolean
    ''' <summary>
    ''' Cleared at the start of each PreSchedule, so only tags from the current write are replayed.
    ''' </summary>
    Friend _tagValues As New Dictionary(Of mcctSTREAMTAGS, Object)

    ''' <summary>
    ''' The writability probe uses OpenOrCreate, and a file that the probe created is removed
    ''' again. A null destination becomes "" and fails the probe.
    ''' </summary>
    Function CanWrite(ByVal source As Object, ByVal destination As Object, ByVal flags As mcDocumentWritingFlags) As Object Implements IMcDocumentWriter.CanWrite
        Try
            Dim existed As Boolean = System.IO.File.Exists(CStr(destination))
            Dim fileStream As FileStream = New FileStream(CStr(destination), FileMode.OpenOrCreate, FileAccess.Write)
            fileStream.Close()
            fileStream.Dispose()
            If Not existed Then
                System.IO.File.Delete(CStr(destination))
            End If
        Catch e As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Start at -1, so the first AutoRecoverSaveNeeded call differs unless the image itself reports
    ''' -1.
    ''' </summary>
    Private _allFramesUpdateCount As Integer = -1
    Private _propertyChangeCount As Integer = -1

    ''' <summary>
    ''' On an MTA thread, a new McStream replays the settings PreSchedule captured, because one
    ''' stream object cannot be shared between threads. On any other thread, the image's SaveAs
    ''' writes the destination directly and the captured state is not used.
    ''' </summary>
    Sub Write(ByVal source As Object, ByVal destination As Object, ByVal flags As mcDocumentWritingFlags) Implements IMcDocumentWriter.Write
        If TypeOf (source) Is IMcDocument Then
            source = (TryCast(source, IMcDocument)).Data
        End If

        Dim image = TryCast(source, Engine.McImage)

        If System.Threading.Thread.CurrentThread.GetApartmentState() = Threading.ApartmentState.MTA Then
            ' This is a background writing operation.

            ' Create a temp. stream, so that we can use different threads for the source and destination streams.
            ' (The same stream object can be used is the same thread only.)
            Dim destinationStream As McStream = CType(_application.CreateOperator("McStream"), McStream)
            With destinationStream
                Try
                    .Flags = Me._flags

                    .Format = Me._format
                    .Open(Me._filename, mcfmFileMode.mcfmFileMode_WriteOnly)

                    Try
                        .Compression = Me._compression


                        ' Nothing for an Integer is 0, so an option id of 0 is treated as no
                        ' option.
                        If Not Me._optionId = Nothing Then
                            .Attributes(_optionId) = _optionValue
                        End If

                        ' Each value's type chooses the TIFF tag type: String, Byte, Int32 (Long),
                        ' Single (Float) or Double, each as a scalar or an array. Any other type
                        ' is skipped without a tag. Tag errors are logged and the image is still
                        ' written.
                        For Each item As KeyValuePair(Of mcctSTREAMTAGS, Object) In Me._tagValues
                            If TypeOf item.Value Is String Then
                                .AddTag(mcTiffTagDataType.mcTiffTagDTypeString, item.Key)
                            ElseIf TypeOf item.Value Is Byte() Or TypeOf item.Value Is Byte Then
                                .AddTag(mcTiffTagDataType.mcTiffTagDTypeByte, item.Key)
                            ElseIf TypeOf item.Value Is Int32() Or TypeOf item.Value Is Int32 Then
                                .AddTag(mcTiffTagDataType.mcTiffTagDTypeLong, item.Key)
                            ElseIf TypeOf item.Value Is Single() Or TypeOf item.Value Is Single Then
                                .AddTag(mcTiffTagDataType.mcTiffTagDTypeFloat, item.Key)
                            ElseIf TypeOf item.Value Is Double() Or TypeOf item.Value Is Double Then
                                .AddTag(mcTiffTagDataType.mcTiffTagDTypeDouble, item.Key)
                            Else
                                Continue For
                            End If
                            .TagValue(item.Key) = item.Value
                        Next
                    Catch ex As Exception
                        My.Application.Log.WriteException(ex)
                    End Try

                    .Write(image)
                    .Close()

                    ' Now let's move to the new filename and delete the old file ...
                    If Not destination.Equals(Me._filename) Then
                        System.IO.File.Copy(Me._filename, CType(destination, String), True)
                        System.IO.File.Delete(Me._filename)
                    End If
                Catch ex As Exception
                    .Close()
                    Throw ex
                End Try
            End With
        Else
            image.SaveAs(CStr(destination))
        End If
    End Sub

    ''' <summary>
    ''' Auto-recover writes change nothing here except clearing `_autoSaving` in Finally.
    ''' </summary>
    Sub PostWrite(ByVal source As Object, ByRef destination As Object, ByVal flags As mcDocumentWritingFlags) Implements IMcDocumentWriter.PostWrite

        Dim stream As McStream = Nothing
        Try
            If Not flags.HasFlag(mcDocumentWritingFlags.AutoRecover) Then
                If TypeOf (source) Is IMcDocument Then
                    source = (TryCast(source, IMcDocument)).Data
                End If

                Dim image = TryCast(source, Engine.McImage)
                stream = ImageOperators.File(image)

                ' For a lossless write, a plain CopyTo repoints the stream, the image names and
                ' the destination at `_filename`. Every lossless write except a cropped CopyTo
                ' clears the modified flag and puts the stream into writable, delete-on-close
                ' mode. A cropped CopyTo changes no state but still fires AfterSave.
                If Not _lossy Then
                    If flags.HasFlag(mcDocumentWritingFlags.CopyTo) AndAlso Not _cropToAoi Then
                        stream.FullPathName = _filename
                        image.Name = stream.FileName
                        image.DisplayName = stream.FileName
                        destination = _filename
                    End If
                    If Not flags.HasFlag(mcDocumentWritingFlags.CopyTo) OrElse Not _cropToAoi Then
                        image.Modified(True) = False
                        stream.Flags = stream.Flags And Not mcsfStreamFlags.mcsfReadOnly ' Turn off the writable lock
                        stream.Flags = stream.Flags Or mcsfStreamFlags.mcsfDeleteOnClose Or mcsfStreamFlags.mcsfWritableFormat ' Make sure we are in "save" mode
                    End If
                Else
                    ' Reset the temporary flag
                    stream.Flags = stream.Flags And Not mcsfStreamFlags.mcsfDeleteOnClose

                End If

                FireSaveEvent(image, McImageDocument.SaveEvent.AfterSave)

            End If
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        Finally
            If flags.HasFlag(mcDocumentWritingFlags.AutoRecover) Then
                _autoSaving = False
            End If
        End Try
    End Sub

    ''' <summary>
    ''' `source` must resolve to an McImage, since `image` is used without a Nothing check. Preview
    ''' capture images are never auto-saved.
    ''' </summary>
    Function AutoRecoverSaveNeeded(ByVal source As Object, ByVal flags As mcDocumentWritingFlags) As Boolean Implements IMcDocumentWriter.AutoRecoverSaveNeeded
        If TypeOf (source) Is IMcDocument Then
            source = (TryCast(source, IMcDocument)).Data
        End If

        Dim image = TryCast(source, Engine.McImage)
        If image.Properties.Exists("PreviewImage", "_Capture") Then
            Return False
        End If

        ' Don't save if no changes have been done to the images.
        If image.AllFramesUpdateCount = _allFramesUpdateCount AndAlso
           image.PropertyChangeCount = _propertyChangeCount Then
            Return False
        End If

        ' The counters are stored even when an auto-save is already running. With stored (5,2), a
        ' call that sees (5,2) returns False, and one that sees (6,2) returns True unless
        ' `_autoSaving` is set.
        _allFramesUpdateCount = image.AllFramesUpdateCount
        _propertyChangeCount = image.PropertyChangeCount

        Return Not _autoSaving
    End Function

#End Region

#End Region


End Class
