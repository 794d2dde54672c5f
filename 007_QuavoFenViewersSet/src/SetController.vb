Imports QuavoFen.IQL.Sets.IO
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Operators
Imports System.Runtime.InteropServices
Imports Extensibility
Imports System.IO
Imports Microsoft.VisualBasic.CompilerServices
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering


''' <summary>
''' Controller for image set files and documents
''' </summary>
Public Class SetController
    Implements IDTExtensibility2
    Implements IMcDocumentController
    Implements IRibbonExtensibility
    Implements IMcExperimentController

    ' variable to store the list of supported extensions
    Private _supportedExtensions As String()
    ' The application object
    Private _application As McApplication
    ' Set file manager
    Private _setFiles As McImageSetFiles
    ' Multiple document file manager
    Private _multiDocFiles As McMultipleDocumentFiles


    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As Extensibility.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Implements IDTExtensibility2.OnConnection
        ' keep the application and the file managers; the multiple document file manager is
        ' registered in McObjects, from where OnDisconnection removes it
        _application = CType(Application, McApplication)
        _setFiles = ApplicationOperators.ImageSetFiles(_application)
        _multiDocFiles = New McMultipleDocumentFiles()
        _application.McObjects.Add(_multiDocFiles)
    End Sub
    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements IDTExtensibility2.OnAddInsUpdate

    End Sub
    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements IDTExtensibility2.OnBeginShutdown

    End Sub
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements IDTExtensibility2.OnDisconnection
        ' unregister the file controller when the addin is disconnected
        _application.McObjects.Remove(_application.McObject(_multiDocFiles), True)

        _application = Nothing
        _setFiles = Nothing
        _multiDocFiles = Nothing

    End Sub
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements IDTExtensibility2.OnStartupComplete

    End Sub

    '*** Ribbon

    ''' <summary>
    ''' returns the ribbon definition
    ''' </summary>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
        Return My.Resources.QuavoFen_Viewers_Set
    End Function

    ''' <summary>
    ''' returns an image resource for the ribbon
    ''' </summary>
    Public Function GetImage(ByVal image As String) As Object
        Return My.Resources.ResourceManager.GetObject(image)
    End Function

    ''' <summary>
    ''' configures the active window with the selected view class
    ''' </summary>
    Public Sub OnConfigureWindow(ByVal sender As Object, ByVal e As EventArgs)
        With CType(_application.Commands("View.Configure").Instantiate(), QuavoFen.Commands.Window.Configure)
            .Input.Value = _application.ActiveWindow
            ' The button's CommandParameter holds the view class name applied to the active
            ' window.
            .DocumentViewClass = CStr(CType(sender, ButtonItem).CommandParameter)
            .Execute()
        End With
    End Sub

    '*** Window activation

    ''' <summary>
    ''' prepare the ribbon
    ''' </summary>
    Public Sub OnActivate(ByVal Window As Interop.IMcWindow, ByRef bHandled As Boolean) Implements IMcDocumentController.OnActivate
        Dim win As McWindow = Window

        ' Windows without a document or without image set data are left to other controllers.
        If win Is Nothing Then
            Exit Sub
        End If

        ' check if the data is compatible with this controller
        If win.Document Is Nothing Then
            Exit Sub
        End If

        If Not TypeOf win.Document.Data Is IMcImageSet Then
            Exit Sub
        End If


        ' Nothing happens if the ribbon has no "Image" tab.
        If _application.Ribbon.Items.Contains("Image") Then
            With _application.Ribbon.Items.Item("Image")

                ' Tab groups are made visible before the tab is shown, and the layout is
                ' recalculated last so the ribbon redraws with both changes.
                _application.Ribbon.TabGroupsVisible = True
                ' show and recalc the ribbon
                .Visible = True
                _application.Ribbon.RecalcLayout()

            End With

        End If
    End Sub

    '*** Document interface

    ''' <summary>
    ''' Create a new document for a given image set
    ''' </summary>
    Public Function CreateDocument(ByVal data As Object) As IMcDocument Implements IMcDocumentController.CreateDocument

        Dim set1 As McImageSet = TryCast(data, McImageSet)

        If set1 Is Nothing Then
            Return Nothing
        End If

        ' create the document
        Dim setdoc As New SetDocument(_application, set1)
        ' do best fit
        DoSetBestFit(setdoc)

        Return setdoc

    End Function

    ''' <summary>
    ''' Create a new document view for an image set document
    ''' </summary>
    Public Function CreateDocumentView(ByVal Document As IMcDocument, Optional ByVal view As String = "") As IMcDocumentView Implements IMcDocumentController.CreateDocumentView

        Dim doc As SetDocument = TryCast(Document, SetDocument)

        ' doc is only used inside this branch, where the TryCast above cannot have returned
        ' Nothing.
        If TypeOf Document Is SetDocument Then
            Dim set1 As McImageSet = TryCast(Document.Data, McImageSet)

            ' if the set does not belong to the set collection, add it
            If set1 IsNot Nothing Then
                ' The parent is only assigned when it differs, so a set already in the
                ' application's collection is not re-parented.
                If set1.ParentCollection IsNot ApplicationOperators.ImageSets(_application) Then
                    set1.ParentCollection = ApplicationOperators.ImageSets(_application)
                End If
            End If

            ' A Nothing view is passed on as an empty string.
            If String.IsNullOrEmpty(view) Then
                view = ""
            End If

            Return New McSetLocationViewBase(_application, doc, view, Nothing)
        End If
        Return Nothing
    End Function

    Public Sub GetDocumentFormats(ByVal typeOrObject As Object, ByVal mode As IMcDocumentController.mcDocumentControllerMode, ByRef formats As System.Collections.Generic.Dictionary(Of String, String), ByRef controls As System.Collections.Generic.Dictionary(Of String, Object)) Implements IMcDocumentController.GetDocumentFormats
        ' Nothing, an empty string or "McImageSet" are accepted; any other type name or object
        ' is not handled by this controller.
        If typeOrObject IsNot Nothing Then
            If TypeOf typeOrObject Is String Then
                If (typeOrObject <> "" And typeOrObject <> "McImageSet") Then
                    Exit Sub
                End If
            Else
                If Not TypeOf typeOrObject Is McImageSet Then
                    Exit Sub
                End If
            End If
        End If

        Dim count As Integer = 0

        Dim extensions As Object = Nothing
        Dim descriptions As Object = Nothing
        count = 0

        If mode = IMcDocumentController.mcDocumentControllerMode.mcOpen Then
            ' collect all supported file formats
            count = _setFiles.GetAllFileFormats(mcsfmSetFileMode.mcsfmOpen, extensions, descriptions)

            _supportedExtensions = DirectCast(extensions, String())

            Dim ext As String = ""
            For i As Integer = 0 To count - 1

                ' The extensions are joined with ";" and no leading separator, e.g. "*.a" and
                ' "*.b" give "*.a;*.b", used as a single "all image set files" filter.
                If ext.Length <> 0 Then
                    ext += ";"
                End If

                ext += extensions(i)
            Next
            ' This combined entry is added first, so the ContainsKey test in the loop below
            ' skips a single format whose key equals it.
            formats.Add(ext, My.Resources.sAllImageSetFiles)
        ElseIf TypeOf typeOrObject Is McImageSet Then
            count = _setFiles.GetCompatibleFileFormats(mcsfmSetFileMode.mcsfmSave, typeOrObject, Nothing, extensions, descriptions)

            ' a small fix for printing. 
            ' The save file dialog has the bug, that it selects the first file format, when
            ' the filter parameter starts with the wildcard *. If we water down the wildcard by 
            ' adding "Workaround" to the controls we don't get *.lsm on the top of the list, which
            ' results in selecting *.csv in our case.
            If Not (controls Is Nothing) AndAlso Not controls.ContainsKey("*.*") Then
                ' At least one format is needed, because extensions(0) is used as a key below.
                If (count > 0) Then
                    Dim fileSdialog As Microsoft.WindowsAPICodePack.Dialogs.CommonFileDialog
                    fileSdialog = _application.FileDialogs.GetSaveFileDialog(False, False)

                    Dim workaround As New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogCheckBox("Workaround")
                    workaround.Visible = False
                    fileSdialog.Controls.Add(workaround)

                    ' the check box for using the original name
                    Dim useOriginalName As New Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogCheckBox(My.Resources.sUseOriginalFileNames)
                    fileSdialog.Controls.Add(useOriginalName)
                    ' The checkbox starts from the stored preference, defaulting to False, and
                    ' the handler below writes every change back.
                    useOriginalName.IsChecked = CType(_application.Settings("Application", "FileSave").Get("UseOriginalFileNames", False), Boolean)
                    AddHandler useOriginalName.CheckedChanged, AddressOf UseOriginalFileNamesChanged

                    If My.Computer.FileSystem.DirectoryExists(_application.Path(mcPathType.mcPathCurrentDocumentsDirectory)) Then
                        fileSdialog.AddPlace(_application.Path(mcPathType.mcPathCurrentDocumentsDirectory), Microsoft.WindowsAPICodePack.Shell.FileDialogAddPlaceLocation.Top)
                    End If

                    Dim ctrls As New List(Of Microsoft.WindowsAPICodePack.Dialogs.Controls.CommonFileDialogControl)
                    ctrls.Add(useOriginalName)

                    ' Both keys share one control list, so the checkbox appears whether a
                    ' specific format or all files is selected.
                    controls.Add(extensions(0), ctrls)
                    controls.Add("*.*", ctrls)
                End If
            End If
        Else
            ' Without a set object, every save format is listed instead of the ones compatible
            ' with a given set.
            count = _setFiles.GetAllFileFormats(mcsfmSetFileMode.mcsfmSave, extensions, descriptions)
        End If

        For i As Integer = 0 To count - 1
            If Not formats.ContainsKey(extensions(i)) Then
                formats.Add(extensions(i), descriptions(i))
            End If
        Next

    End Sub

    ''' <summary>
    ''' eventhandler to store the users preferences
    ''' </summary>
    Private Sub UseOriginalFileNamesChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' IsChecked is resolved late bound on the checkbox that raised the event.
        McApplication.ThisApplication.Settings("Application", "FileSave").Set("UseOriginalFileNames", sender.IsChecked)
    End Sub

    ''' <summary>
    ''' loads an image set from file source
    ''' </summary>
    Public Function LoadDocument(ByVal source As Object, Optional ByVal type As String = "") As IMcDocument Implements IMcDocumentController.LoadDocument
        Dim count As Long

        ' collect all supported file formats
        Dim descriptions(0) As String
        Dim extensions(0) As String
        count = _setFiles.GetAllFileFormats(mcsfmSetFileMode.mcsfmOpen, extensions, descriptions)
        ' The list is refreshed on every load, so a format registered after startup is
        ' recognised.
        _supportedExtensions = extensions
        If TypeOf source Is String Then
            Dim ext = Path.GetExtension(source).ToLower
            For Each item In _supportedExtensions
                ' The match is by substring, so an extension ".tif" also matches an entry
                ' "*.tiff".
                If item.Contains(ext) Then
                    Dim path As String = source

                    ' the source is a single valid file, so open an image set from this file
                    Dim setdoc As New SetDocument(_application, path)
                    ' A file that yields no data gives no document, and best fit is never run
                    ' on an empty set.
                    If setdoc.Data Is Nothing Then
                        Return Nothing
                    End If


                    ' do best fit
                    DoSetBestFit(setdoc)

                    Return setdoc
                End If
            Next
        ElseIf TypeOf source Is Array Then
            Dim info As FileInfo = Nothing
            If DirectCast(source, Array).Length = 1 Then
                info = New FileInfo(source(0))
                ' A single directory path is opened as one image set built from that folder.
                If info.Attributes.HasFlag(FileAttributes.Directory) Then
                    Dim path As String = source(0)

                    Dim setdoc As New SetDocument(_application, path)
                    If setdoc.Data IsNot Nothing Then
                        ' do best fit
                        DoSetBestFit(setdoc)
                    End If

                    Return setdoc
                End If
            End If

            ' More than one path goes to the multiple document loader. A single path that is
            ' not a directory ends up returning Nothing.
            If DirectCast(source, Array).Length > 1 Then
                Dim MultiDocFilesEx As IMcMultipleDocumentFilesEx = TryCast(_multiDocFiles, IMcMultipleDocumentFilesEx)
                If MultiDocFilesEx IsNot Nothing Then
                    Dim docCreateTypesEx As Object = Nothing
                    Dim subTypesEx As Object = Nothing
                    Dim isMultiDocExFile As Boolean = False

                    isMultiDocExFile = MultiDocFilesEx.IsMultiDocFileEx(source, docCreateTypesEx, subTypesEx)
                    If Not isMultiDocExFile Then
                        Return Nothing
                    Else
                        Dim createFlags As mcImageCreateFlags = mcImageCreateFlags.mcImageCreateStack
                        createFlags = createFlags Or mcImageCreateFlags.mcImageCreateInterleaved
                        Dim data As Object

                        ' Only the first document type found is opened here, as a stack with
                        ' interleaved channels.
                        If docCreateTypesEx.Length <> 0 Then
                            data = MultiDocFilesEx.OpenEx(source, docCreateTypesEx(0), subTypesEx(0), createFlags)
                            ' Any other result type is treated as a failed load.
                            If TypeOf data Is McImage Or TypeOf data Is McImageSet Then
                                ' there were no errors when loading at least one stream. So we will get a valid document.

                                Return _application.Controllers.CreateDocument(data)
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return Nothing

    End Function

    Public ReadOnly Property Priority() As IMcDocumentController.mcDocumentControllerPriority Implements IMcDocumentController.Priority
        Get
            Return IMcDocumentController.mcDocumentControllerPriority.mcNormalPriority
        End Get
    End Property

    Private Sub DoSetBestFit(ByRef setDoc As SetDocument)
        ' Check if the set has black and white levels set to the complete range
        ' if this is the case and the corresponding user setting is active, adjust channel luts black/white level
        ' to an optimal value
        Dim bestFit As Boolean = True
        Dim relaxedBestFit As Boolean = True
        ' The setting is read once per call and defaults to True when it has not been stored.
        bestFit = _application.Settings("Application", "FileOpen").Get("BestFitMode", True)


        ' do best fit on each image along the X dimension
        Dim set1 As IMcImageSet = setDoc.Data
        Dim ix As Integer = 0
        Dim length As Integer = 0

        ' A length of zero skips the loop, so no image is touched.
        length = set1.GetDimensionLength(mcImageSetDimensions.mcSetX, setDoc.SetDocLocation)
        Dim location = setDoc.SetDocLocation
        For ix = 0 To length - 1
            ' apply best fit only if best fit mode is set to true
            If bestFit Then
                ' Only the X coordinate moves on each pass; every other dimension keeps the
                ' document's current location.
                location(mcImageSetDimensions.mcSetX).Location = ix
                Dim source As McImageSetSource = set1.GetSourceAtLocation(location, mcImageSetLocationMatchTypes.mcMatchInBounds)

                Dim setsame As Boolean = True
                Dim img As McImage = source.Image
                For i As Integer = 0 To img.LookupTables.Count - 1
                    ' setsame stays True only while every lookup table spans exactly RangeMin
                    ' to RangeMax, so levels the user has already changed are left alone. An
                    ' image with no lookup tables keeps setsame True.
                    setsame = setsame And img.LookupTables(i).BlackLevel = img.RangeMin
                    setsame = setsame And img.LookupTables(i).WhiteLevel = img.RangeMax
                Next

                If setsame Then
                    ' The current lookup tables are pushed before any reset, so the best fit
                    ' can be undone as one step.
                    img.UndoStack.Push(img.LookupTables, 0, , , My.Resources.sBestFit)

                    Dim uniqueImages = img.FrameCount
                    ' relaxedBestFit is set to True and never changed here, so uniqueSet is
                    ' always True; the product test would only matter otherwise, e.g. 10
                    ' frames over 12 X positions gives 120, which is over 100.
                    Dim uniqueSet As Boolean = relaxedBestFit Or (uniqueImages * length) > 100
                    Dim bestFitImages As Boolean = uniqueSet And _application.Settings("Application", "FileOpen").Get("AccumulateBestFitMode", relaxedBestFit)
                    If bestFitImages And uniqueImages > 1 Then
                        img.LookupTables.Reset(CType(516, mcLutResetMode))
                    ElseIf relaxedBestFit Then
                        img.LookupTables.Reset(CType(260, mcLutResetMode))
                    Else
                        img.LookupTables.Reset(mcLutResetMode.mcLutResetAllLuts)
                    End If
                End If
            End If
        Next

    End Sub

    Public Function LoadExperiment(ByVal source As Object) As IMcExperiment Implements IMcExperimentController.LoadExperiment
        If TypeOf source Is String Then
            Dim isMultiDocFile As Boolean
            Dim docTypesEx As Object
            Dim subTypesEx As Object
            Dim MultiDocFilesEx As IMcExperimentFiles
            Dim path As String = source
            docTypesEx = Nothing
            subTypesEx = Nothing
            isMultiDocFile = False
            isMultiDocFile = _multiDocFiles.IsMultiDocFile(source, docTypesEx, subTypesEx)

            If Not isMultiDocFile Then
                Return Nothing
            Else

                MultiDocFilesEx = TryCast(_multiDocFiles, IMcExperimentFiles)
                ' A failure while reading experiment information is only logged, and the code
                ' then builds the experiment stream by stream instead.
                Try
                    If MultiDocFilesEx IsNot Nothing Then
                        If MultiDocFilesEx.HasExperimentInformation(source) Then
                            ' open the experiment file and create the corresponding experiment object
                            Dim experimentP As New KeyValuePair(Of String, IMcExperimentFiles)(source, MultiDocFilesEx)
                            Dim firstDoc As IMcDocument = _application.Controllers.CreateDocument(experimentP)
                            Return New McExperiment(System.IO.Path.GetFileNameWithoutExtension(source), "", source, New IMcDocument() {firstDoc})
                        End If
                    End If
                Catch ex As Exception
                    My.Application.Log.WriteException(ex)
                End Try

                ' no exp file. create experiment from path

                ' get the last element of path
                Dim subStrings = path.Split("\")
                Dim length = subStrings.Length
                Dim expDesc = My.Resources.sExperimentFrom & subStrings(length - 1)

                Dim count As Long
                Dim exception As Exception
                count = docTypesEx.Length

                Dim createFlagsEx As mcImageCreateFlags = mcImageCreateFlags.mcImageCreateStack
                createFlagsEx = createFlagsEx Or mcImageCreateFlags.mcImageCreateInterleaved
                ' count becomes the last index, so the loop covers every entry of docTypesEx
                ' and subTypesEx, which are filled in matching order.
                count = count - 1
                Dim imageList = New List(Of IMcDocument)
                Dim err As String = ""
                exception = Nothing
                ' One failing stream does not stop the others. err collects the failed stream
                ' numbers, and exception keeps only the last failure.
                For i As Long = 0 To count
                    Try
                        Dim data As Object = _multiDocFiles.Open(source, docTypesEx(i), subTypesEx(i), createFlagsEx)
                        If TypeOf data Is IMcImage Then
                            ' The source path is stored on each image so the opened stream
                            ' keeps a link to its file.
                            TryCast(data, IMcImage).Properties.Item("FileName", "") = source
                        End If
                        Dim doc As IMcDocument = _application.Controllers.CreateDocument(data)

                        imageList.Add(doc)
                    Catch ex As Exception
                        exception = ex
                        If Not String.IsNullOrEmpty(err) Then
                            err = err & ", "
                        End If
                        ' & binds looser than +, so this appends the 1-based stream number,
                        ' giving a list such as "2, 5".
                        err = err & i + 1

                    End Try
                Next
                If imageList.Count Then
                    Dim mcExp As New McExperiment(System.IO.Path.GetFileNameWithoutExtension(source), expDesc, source, imageList.ToArray())

                    ' show error message if necessary
                    If (Not exception Is Nothing) Then
                        Dim s As String = String.Format(My.Resources.DocumentError, err)
                        _application.ShowError(s, exception, "", 0, 0)
                    End If

                    ' return the experiment
                    Return mcExp
                Else
                    ' The last stream error is raised only when no document could be created.
                    Throw exception
                End If
            End If
        End If
        Return Nothing
    End Function

End Class
