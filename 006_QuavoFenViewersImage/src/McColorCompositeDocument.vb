' Holds the state of a color composite view and keeps a composite host operator in step with it.
' Each source image maps to a McColorCompositeInfo that holds its color, display levels, offset,
' binning and calibration. Public setters ignore equal values; otherwise they push an undo entry,
' store the value, take a fresh snapshot and raise a per-property event. The class handles its own
' image events: the handlers copy the changed settings into the host and then raise
' PropertyChanged. Host writes are bracketed by clearing and restoring the OKToExecute status, and
' IMcUndoable Backup/Restore replay snapshots through the same setters.
Option Explicit On

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.McApplication
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Ribbon
Imports System.Runtime.InteropServices

''' <summary>
''' Represents ColorComposite View Document (contents)
''' </summary>
''' <remarks></remarks>
<ComVisible(True)> _
Partial Public Class McColorCompositeDocument
    Implements IMcDocument
    Implements IQL.Engine.IMcUndoable


#Region "Members"
    ''' <summary>
    ''' Compositing operator created in the constructor. Every source, lookup table, background and
    ''' status change made by this class is written to it, and GetIndex finds images by scanning its
    ''' sources.
    ''' </summary>
    Private m_mcCompositeHost As McCompositeHost

    ''' <summary>
    ''' Cached frame count of the composite, refreshed by UpdateFramesCount after sources or offsets
    ''' change.
    ''' </summary>
    Private m_iFramesCount As Integer
    ''' <summary>
    ''' Per-image settings keyed by the image reference. Key membership decides CanAdd, CanRemove,
    ''' CanClear and which images the best-fit, true-range and reset loops visit.
    ''' </summary>
    Private m_dcImages As Dictionary(Of McImage, McColorCompositeInfo)
    ''' <summary>
    ''' Display settings for the composite result itself. They are read and written through
    ''' ImageDisplay(Nothing) and applied to the host's destination lookup table.
    ''' </summary>
    Private m_DestinationDisplay As McDisplayInfo
    ''' <summary>
    ''' Background image; the BackImage setter only accepts Nothing or an image that is already a
    ''' key of m_dcImages.
    ''' </summary>
    Private m_mcBackImage As McImage
    Private m_mcUndoStack As McUndoStack
    ''' <summary>
    ''' Pending undo snapshot taken by Backup. Push hands it to the undo stack and clears it, and
    ''' Backup refills it only when it is empty, so between edits it holds the current state.
    ''' </summary>
    Private m_alLastState As ArrayList
    ''' <summary>
    ''' These two flags are only stored and announced through their Changed events; nothing in this
    ''' class reads them to alter behavior.
    ''' </summary>
    Private m_bBackgroundSupported As Boolean
    Private m_bBlinkingSupported As Boolean
    ''' <summary>
    ''' Timer that groups lookup table change notifications into one update; WithEvents lets
    ''' m_updateTimer_Tick handle its Tick.
    ''' </summary>
    Private WithEvents m_updateTimer As Timer

    ''' <summary>
    ''' The image, color, offset, display, binning and back-image events are raised after the
    ''' dictionary has changed, and the class handles them itself to update the host before
    ''' forwarding PropertyChanged.
    ''' </summary>
    Public Event ImagesAdded(ByVal sender As Object, ByVal alImages As ArrayList)
    Public Event ImageRemoved(ByVal sender As Object, ByVal mcImage As IQL.Engine.McImage)
    Public Event ImagesCleared(ByVal sender As Object)
    Public Event ImageColorChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal color As McColor)
    Public Event ImageOffsetChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal offset As McOffset)
    Public Event ImageDisplayChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal display As McDisplayInfo)
    Public Event ImageBinningChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal binning As McBinning)
    Public Event BackImageChanged(ByVal sender As Object, ByVal mcImage As McImage)
    Public Event BlinkRateChanged(ByVal sender As Object, ByVal dBlinkRate As Double)
    Public Event ActiveFrameChanged(ByVal sender As Object, ByVal iActiveFrame As Integer)
    Public Event FramesCountChanged(ByVal sender As Object, ByVal iFramesCount As Integer)
    Public Event BackgroundSupportedChanged(ByVal sender As Object, ByVal supported As Boolean)
    Public Event BlinkingSupportedChanged(ByVal sender As Object, ByVal supported As Boolean)
#End Region

#Region "Methods"

    ''' <summary>
    ''' Initializes a new instance of the ColorCompositeDocument class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The host is created through the application's engine wrapper; CType throws if the
        ' application or the returned operator is not of the cast type.
        m_mcCompositeHost = CType(CType(ThisApplication, McEngineWrapper).CreateOperator("McCompositeHost", Nothing, ""), McCompositeHost)

        With m_mcCompositeHost
            ' Each Status assignment sets the flag named in the index to the value on the right,
            ' which here switches that flag on.
            .Status(mcCompositeHostStatusFlags.mcchsfAutoExecute) = mcCompositeHostStatusFlags.mcchsfAutoExecute
            .Status(mcCompositeHostStatusFlags.mcchsfDestImageHostAsynchronously) = mcCompositeHostStatusFlags.mcchsfDestImageHostAsynchronously
            ' Combining two flags with Or sets both the preview flag and the show-inactive-sources
            ' flag in one assignment.
            .Status(mcCompositeHostStatusFlags.mcchsfPreviewImage Or mcCompositeHostStatusFlags.mcchsfShowInactiveSourceImages) = (mcCompositeHostStatusFlags.mcchsfPreviewImage Or mcCompositeHostStatusFlags.mcchsfShowInactiveSourceImages)

            ' The blink rate comes from the application settings section named after this class's
            ' type, and the host's current rate is the default when nothing is stored.
            .BlinkRate = CType(ThisApplication.Settings("Application", Me.GetType.ToString).Get("BlinkRate", .BlinkRate), Double)
        End With

        m_iFramesCount = 0
        m_dcImages = New Dictionary(Of McImage, McColorCompositeInfo)
        ' Init is called on the field itself to give the destination display its starting values.
        m_DestinationDisplay.Init()
        m_mcBackImage = Nothing
        m_mcUndoStack = New McUndoStack
        m_alLastState = Nothing
        ' The fields above are set before Backup, so the first snapshot holds an empty dictionary
        ' and no back image, and the first edit has a state to undo to.
        Backup()
        m_bBackgroundSupported = True
        m_bBlinkingSupported = True
        ' The timer is created stopped; SourceImage_LutChanged is what starts it.
        m_updateTimer = New Timer
    End Sub

    ''' <summary>
    ''' Restarting the timer on every lookup table change means a burst of changes produces one
    ''' Tick. The Tag keeps only the most recent image of the burst.
    ''' </summary>
    Private Sub SourceImage_LutChanged(ByVal image As McImage)
        m_updateTimer.Stop()
        m_updateTimer.Tag = image
        m_updateTimer.Start()
    End Sub

    Private Sub m_updateTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_updateTimer.Tick
        ' Stopping first makes each burst fire once.
        m_updateTimer.Stop()
        Dim image As McImage = m_updateTimer.Tag
        m_updateTimer.Tag = Nothing

        ' The image may have left the document between the change and the tick, so it is checked
        ' against the dictionary before its settings are read.
        If Not image Is Nothing _
            AndAlso m_dcImages.ContainsKey(image) Then
            Dim color As McColor = Me.ImageColor(image)
            ' Only settings still marked Reload are refreshed from the image. SetBWLevels and
            ' ResetDisplay clear Reload on the display, so levels chosen there survive later
            ' lookup table changes.
            If color.Reload Then
                color.InitLut(image)
                ' Writing through the indexer rather than the dictionary records an undo entry and
                ' raises ImageColorChanged, which resyncs the host source.
                Me.ImageColor(image) = color
            End If

            Dim display As McDisplayInfo = Me.ImageDisplay(image)
            If display.Reload Then
                display.Init(image)
                Me.ImageDisplay(image) = display
            End If
        End If
    End Sub

#Region "Properties Implementation"

    Public ReadOnly Property CompositeHost() As McCompositeHost
        Get
            Return m_mcCompositeHost
        End Get
    End Property

    ''' <summary>
    ''' Gets the images contained by this document.
    ''' </summary>
    ''' <remarks>Note that McImage is a key type and close attention must be paid to when an mcImage is compared against and/or added to collection.</remarks>
    Public ReadOnly Property Images() As Dictionary(Of McImage, McColorCompositeInfo)
        Get
            Return m_dcImages
        End Get
    End Property

    ''' <summary>
    ''' Default property, so doc(image) reads or writes that image's color. The dictionary indexer
    ''' throws KeyNotFoundException for an image that is not in the document.
    ''' </summary>
    Default Public Property ImageColor(ByVal mcImage As McImage) As McColor
        Get
            Return m_dcImages(mcImage).Color
        End Get
        Set(ByVal value As McColor)
            ' This is the setter pattern shared by the per-image properties. Push records the
            ' pre-change snapshot under a description, the value is stored, Backup captures the
            ' new state, and the event drives the host update.
            If m_dcImages(mcImage).Color <> value Then
                Push(String.Format(My.Resources.sColorChangedFormat, mcImage.DisplayName))
                m_dcImages(mcImage).Color = value
                Backup()
                RaiseEvent ImageColorChanged(Me, mcImage, value)
            End If
        End Set
    End Property

    Public Property ImageDisplay(ByVal mcImage As McImage) As McDisplayInfo
        Get
            ' Nothing selects the composite's own display rather than a source image.
            If mcImage Is Nothing Then
                Return m_DestinationDisplay
            End If
            Return m_dcImages(mcImage).DisplayInfo
        End Get
        Set(ByVal value As McDisplayInfo)
            ' Both branches follow the same undo pattern. The destination branch raises
            ' ImageDisplayChanged with Nothing, and the handler routes that to
            ' SetDestinationDisplay.
            If mcImage Is Nothing Then
                'Destination image
                If m_DestinationDisplay <> value Then
                    Push(My.Resources.sDestinationDisplayChanged)
                    m_DestinationDisplay = value
                    Backup()
                    RaiseEvent ImageDisplayChanged(Me, Nothing, value)
                End If
            Else
                'Source image
                If m_dcImages(mcImage).DisplayInfo <> value Then
                    Push(String.Format(My.Resources.sDisplayChangedFormat, mcImage.DisplayName))
                    m_dcImages(mcImage).DisplayInfo = value
                    Backup()
                    RaiseEvent ImageDisplayChanged(Me, mcImage, value)
                End If
            End If
        End Set
    End Property

    Public Property ImageOffset(ByVal mcImage As McImage) As McOffset
        Get
            Return m_dcImages(mcImage).Offset
        End Get
        Set(ByVal value As McOffset)
            ' A changed offset also triggers a frames count recount in the ImageOffsetChanged
            ' handler.
            If m_dcImages(mcImage).Offset <> value Then
                Push(String.Format(My.Resources.sOffsetChangedFormat, mcImage.DisplayName))
                m_dcImages(mcImage).Offset = value
                Backup()
                RaiseEvent ImageOffsetChanged(Me, mcImage, value)
            End If
        End Set
    End Property

    Public Property ImageBinning(ByVal mcImage As McImage) As McBinning
        Get
            Return m_dcImages(mcImage).Binning
        End Get
        Set(ByVal value As McBinning)
            If m_dcImages(mcImage).Binning <> value Then
                Push(String.Format(My.Resources.sBinningChangedFormat, mcImage.DisplayName))
                m_dcImages(mcImage).Binning = value
                Backup()
                RaiseEvent ImageBinningChanged(Me, mcImage, value)
            End If
        End Set
    End Property

    Public Property BackImage() As McImage
        Get
            Return m_mcBackImage
        End Get
        Set(ByVal value As McImage)
            ' Assigning the same reference exits early and makes no undo entry. An image that is
            ' not a key of m_dcImages falls through both branches and is ignored.
            If m_mcBackImage Is value Then Exit Property
            If value Is Nothing Then
                Push(My.Resources.sBackgroundChanged)
                m_mcBackImage = Nothing
                Backup()
                RaiseEvent BackImageChanged(Me, m_mcBackImage)
            ElseIf m_dcImages.ContainsKey(value) Then
                Push(My.Resources.sBackgroundChanged)
                m_mcBackImage = value
                Backup()
                RaiseEvent BackImageChanged(Me, m_mcBackImage)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The blink rate lives on the host and is not recorded on the undo stack.
    ''' </summary>
    Public Property BlinkRate As Double
        Get
            Return m_mcCompositeHost.BlinkRate
        End Get
        Set(ByVal value As Double)
            If Not m_mcCompositeHost.BlinkRate = value Then
                m_mcCompositeHost.BlinkRate = value
                RaiseEvent BlinkRateChanged(Me, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the cached Integer widened to Long.
    ''' </summary>
    Public ReadOnly Property FramesCount() As Long
        Get
            Return m_iFramesCount
        End Get
    End Property

    ''' <summary>
    ''' While the host has a source image set, CanAdd, CanRemove and CanClear return False, and
    ''' SetSourceImage writes to image set channels instead of host sources.
    ''' </summary>
    Public ReadOnly Property ImageSet As McImageSet
        Get
            Return m_mcCompositeHost.SourceImageSet
        End Get
    End Property

    Public Property BackgroundSupported As Boolean
        Get
            Return m_bBackgroundSupported
        End Get
        Set(supported As Boolean)
            If m_bBackgroundSupported <> supported Then
                m_bBackgroundSupported = supported
                RaiseEvent BackgroundSupportedChanged(Me, m_bBackgroundSupported)
            End If
        End Set
    End Property

    Public Property BlinkingSupported As Boolean
        Get
            Return m_bBlinkingSupported
        End Get
        Set(supported As Boolean)
            If m_bBlinkingSupported <> supported Then
                m_bBlinkingSupported = supported
                RaiseEvent BlinkingSupportedChanged(Me, m_bBlinkingSupported)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a calibration only when every info has one and all are equivalent; an empty document
    ''' yields Nothing. For example, with three images where only the third differs, the loop
    ''' returns Nothing on reaching the third.
    ''' </summary>
    Public ReadOnly Property SpatialCalibration() As McSpatialCalib
        Get
            'Validate that every image is calibrated the same way...
            Dim imageCalibration As McSpatialCalib = Nothing
            For Each iti As McColorCompositeInfo In Me.Images.Values
                If iti.SpatialCalibration Is Nothing Then
                    'no calibrations.
                    Return Nothing
                ElseIf imageCalibration Is Nothing Then
                    imageCalibration = iti.SpatialCalibration
                Else
                    ' Each calibration is compared with the first one found, passing True as the
                    ' second IsEquivalent argument.
                    If Not imageCalibration.IsEquivalent(iti.SpatialCalibration, True) Then
                        Return Nothing
                    End If
                End If
            Next

            Return imageCalibration
        End Get
    End Property

    ''' <summary>
    ''' Same rule as SpatialCalibration, except that the calibration is read from the images
    ''' themselves rather than from their infos.
    ''' </summary>
    Public ReadOnly Property IntensityCalibration As McIntensityCalib
        Get
            'Validate that every image is calibrated the same way...
            Dim imageCalibration As McIntensityCalib = Nothing
            For Each mcImage As McImage In Me.Images.Keys
                If mcImage.IntensityCalibration Is Nothing Then
                    'no calibrations.
                    Return Nothing
                ElseIf imageCalibration Is Nothing Then
                    imageCalibration = mcImage.IntensityCalibration
                Else
                    If Not imageCalibration.IsEquivalent(mcImage.IntensityCalibration, True) Then
                        Return Nothing
                    End If
                End If
            Next

            Return imageCalibration
        End Get
    End Property

#End Region

#Region "IMcDocument Implementation"

    Public ReadOnly Property Data As Object Implements IQL.Application.IMcDocument.Data
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Gets the data type stored by this document.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DataType() As mcDocumentType Implements IQL.Application.IMcDocument.DataType
        Get
            Return mcDocumentType.mcdtColorComposite
        End Get
    End Property

    ''' <summary>
    ''' Gets the document description.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Description() As String Implements IQL.Application.IMcDocument.Description
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Gets the document display name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DisplayName() As String Implements IQL.Application.IMcDocument.DisplayName
        Get
            Return My.Resources.sColorCompositeDocument
        End Get
    End Property

    ''' <summary>
    ''' Gets the document file name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FileName() As String Implements IQL.Application.IMcDocument.FileName
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Gets/sets document modification status.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Modified() As Boolean Implements IQL.Application.IMcDocument.Modified
        Get
            ' Always False, and the setter discards its value.
            Return False
        End Get
        Set(ByVal value As Boolean)
            'Nop
        End Set
    End Property

    ''' <summary>
    ''' Gets the document name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Name() As String Implements IQL.Application.IMcDocument.Name
        Get
            Return "ColorCompositeDocument"
        End Get
    End Property

    ''' <summary>
    ''' Occurs before the document is closed.
    ''' </summary>
    ''' <param name="Cancel"></param>
    ''' <remarks></remarks>
    Public Sub OnBeforeClose(ByRef Cancel As Boolean) Implements IQL.Application.IMcDocument.OnBeforeClose
        'Nop
    End Sub

    Public Event PropertyChanged As IQL.Application.IMcDocument.PropertyChangedEventHandler Implements IQL.Application.IMcDocument.PropertyChanged

    ''' <summary>
    ''' Revert to last saved version.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Reload() Implements IQL.Application.IMcDocument.Reload
        'Nop
    End Sub

    ''' <summary>
    ''' Saves the document and updates the document's modified status.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Save() Implements IQL.Application.IMcDocument.Save
        'Nop
    End Sub

    ''' <summary>
    ''' Saves the document and updates the document's modified status.
    ''' </summary>
    ''' <param name="filename">Save file name.</param>
    ''' <remarks></remarks>
    Public Sub SaveAs(Optional ByVal filename As String = "") Implements IQL.Application.IMcDocument.SaveAs
        'Nop
    End Sub

    ''' <summary>
    ''' Gets the undo stack for this document.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UndoStack() As IQL.Engine.McUndoStack Implements IQL.Application.IMcDocument.UndoStack
        Get
            ' Push adds entries here, each carrying this document and a snapshot built by Backup.
            Return m_mcUndoStack
        End Get
    End Property

    ''' <summary>
    ''' Queries this document for data of type &lt;typeId&gt;. Returns a collection of data objects that meet the query.
    ''' </summary>
    ''' <param name="type">This parameter specifies the data type (winForm class name or InterfaceId if available) to retrieve (i.e. typeof(McImage) or GetType(IMcImage))</param>
    ''' <param name="parms">
    ''' If set to Nothing then returns all objects in this collection, otherwise it expects a Dictionary(Of String, Object)
    ''' of key-value pairs used for the requested type.
    ''' If no pairs are needed then pass Nothing to this parameter.
    ''' This structure enables the Query to specify additional parameters that may be passed to the derived classes.
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData(ByVal type As System.Type, ByVal parms As Dictionary(Of String, Object)) As Object Implements IQL.Application.IMcDocument.GetData
        ' A request for this document's own type returns the document. A Dictionary(Of McImage,
        ' Object) request returns each host source with a two-element array holding its lookup
        ' tables and color. Any other type gives Nothing, and parms is not read.
        If type.Equals(Me.GetType) Then
            Return Me
        ElseIf type Is GetType(Dictionary(Of McImage, Object)) Then
            Dim images As Dictionary(Of McImage, Object) = New Dictionary(Of McImage, Object)
            Dim image As McImage
            Dim lut As McLookupTables
            Dim color As System.Drawing.Color
            ' Without an image set, a source's first element is the image. With one, the image is
            ' reached through the ParentImage of the first element's first item. Dictionary.Add
            ' throws if two sources resolve to the same image.
            If m_mcCompositeHost.SourceImageSet Is Nothing Then
                For i As Integer = 0 To m_mcCompositeHost.SourceCount - 1
                    image = m_mcCompositeHost.Sources(i)(0)
                    lut = m_mcCompositeHost.SourceLookupTable(i)
                    ' FromOle turns the host's OLE color integer into a System.Drawing.Color.
                    color = System.Drawing.ColorTranslator.FromOle(m_mcCompositeHost.SourceColor(i))
                    images.Add(image, New Object() {lut, color})
                Next
            Else
                For i As Integer = 0 To m_mcCompositeHost.SourceCount - 1
                    image = m_mcCompositeHost.Sources(i)(0)(0).ParentImage
                    lut = m_mcCompositeHost.SourceLookupTable(i)
                    color = System.Drawing.ColorTranslator.FromOle(m_mcCompositeHost.SourceColor(i))
                    images.Add(image, New Object() {lut, color})
                Next
            End If
            Return images
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Gets the document's behavior and attributes.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Flags() As mcDocumentFlags Implements IQL.Application.IMcDocument.Flags
        Get
            Return mcDocumentFlags.mcdfNone
        End Get
    End Property

    Public ReadOnly Property DataProvider As IQL.Application.IMcDataProvider Implements IQL.Application.IMcDocument.DataProvider
        Get
            Return Nothing
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Builds the undo snapshot as an ArrayList. Item 0 is a new dictionary with the same image
    ''' keys, each mapped to the Clone() of its info rather than the live object. Item 1 is the back
    ''' image reference. Context, StateID, Operation and IsUndoState are not read.
    ''' </summary>
    Public Sub Backup(ByRef BackupTo As Object, ByRef Context As Object, StateID As Integer, ByRef [Operation] As Integer, IsUndoState As Integer) Implements IQL.Engine.IMcUndoable.Backup
        Dim al As ArrayList = New ArrayList
        Dim images As New Dictionary(Of McImage, McColorCompositeInfo)
        For Each image As McImage In m_dcImages.Keys
            images.Add(image, m_dcImages(image).Clone())
        Next
        al.Add(images)
        al.Add(m_mcBackImage)

        BackupTo = al
    End Sub

    ''' <summary>
    ''' Copies stored settings onto the current images by position: the k-th info in the snapshot
    ''' goes to the k-th current key, and snapshot entries beyond the current count are skipped. For
    ''' example, a three-info snapshot applied to a two-image document uses infos 0 and 1 only.
    ''' Every assignment goes through the setters, so each differing value makes its own undo entry.
    ''' </summary>
    Public Sub Apply(ByVal RestoreFrom As Object)
        Dim al As ArrayList = CType(RestoreFrom, ArrayList)
        Dim dcImages As Dictionary(Of McImage, McColorCompositeInfo) = CType(al(0), Dictionary(Of McImage, McColorCompositeInfo))
        Dim ctr As Integer = 0
        For Each info As McColorCompositeInfo In dcImages.Values
            If ctr < m_dcImages.Count Then
                Dim image As McImage = m_dcImages.Keys(ctr)
                ImageColor(image) = info.Color
                ImageDisplay(image) = info.DisplayInfo
                ImageOffset(image) = info.Offset
                ImageBinning(image) = info.Binning
            End If
            ctr += 1
        Next
    End Sub

    ''' <summary>
    ''' Makes the document match a snapshot from Backup. Images in both get their stored settings,
    ''' images only in the document are removed, and images only in the snapshot are added with
    ''' their stored infos. The back image is set last.
    ''' </summary>
    Public Sub Restore(ByVal RestoreFrom As Object, ByVal Context As Object, ByVal StateID As Integer, ByVal [Operation] As Integer, ByVal IsUndoState As Integer) Implements IQL.Engine.IMcUndoable.Restore
        Dim al As ArrayList = CType(RestoreFrom, ArrayList)
        Dim images As Dictionary(Of McImage, McColorCompositeInfo) = CType(al(0), Dictionary(Of McImage, McColorCompositeInfo))
        Dim listOfImagesToAdd As New ArrayList
        Dim listOfColorCompositeInfo As New ArrayList

        'Modify current items.
        For Each image As McImage In New ArrayList(m_dcImages.Keys())
            ' The For Each header loops over a copy of the keys because Remove changes m_dcImages
            ' during the loop, which would break enumeration of the live key collection.
            If images.ContainsKey(image) Then
                ImageColor(image) = images(image).Color
                ImageDisplay(image) = images(image).DisplayInfo
                ImageOffset(image) = images(image).Offset
                ImageBinning(image) = images(image).Binning
            Else
                'Remove items that do not exist in the restore list..
                Remove(image)
            End If
        Next

        'ADD ONLY items in the images that don't belong to this Document
        For Each image1 As McImage In images.Keys
            ' New images are collected first so one AddImages call adds them all, each paired with
            ' its snapshot info.
            If Not m_dcImages.ContainsKey(image1) Then
                listOfImagesToAdd.Add(image1)
                listOfColorCompositeInfo.Add(images(image1))
            End If
        Next

        AddImages(listOfImagesToAdd, listOfColorCompositeInfo)
        ' This runs after AddImages because the BackImage setter ignores an image that is not yet
        ' in m_dcImages.
        BackImage = CType(al(1), McImage)
    End Sub

    ''' <summary>
    ''' Handles the document's own event: moves the host's background index to the new image, then
    ''' notifies IMcDocument listeners.
    ''' </summary>
    Private Sub McColorCompositeDocument_BackImageChanged(ByVal sender As Object, ByVal mcImage As IQL.Engine.McImage) Handles Me.BackImageChanged
        Me.SetBackImage(mcImage)
        Dim args As New ColorCompositeDocumentPropertyChangedEventArgs
        args.ColorCompositeProperty = mcColorCompositeDocumentProperty.mcccdpBGImage
        RaiseEvent PropertyChanged(Me, args)
    End Sub

    ''' <summary>
    ''' Binning, color and source display changes all resync the whole source through
    ''' SetSourceImage, with host execution paused inside that call.
    ''' </summary>
    Private Sub McColorCompositeDocument_ImageBinningChanged(ByVal sender As Object, ByVal mcImage As IQL.Engine.McImage, ByVal binning As McBinning) Handles Me.ImageBinningChanged
        Me.SetSourceImage(mcImage, True)
        Dim args As New ColorCompositeDocumentPropertyChangedEventArgs
        args.ColorCompositeProperty = mcColorCompositeDocumentProperty.mcccdpBinning
        RaiseEvent PropertyChanged(Me, args)
    End Sub

    Private Sub McColorCompositeDocument_ImageColorChanged(ByVal sender As Object, ByVal mcImage As IQL.Engine.McImage, ByVal color As McColor) Handles Me.ImageColorChanged
        Me.SetSourceImage(mcImage, True)
        Dim args As New ColorCompositeDocumentPropertyChangedEventArgs
        args.ColorCompositeProperty = mcColorCompositeDocumentProperty.mcccdpColor
        RaiseEvent PropertyChanged(Me, args)
    End Sub

    ''' <summary>
    ''' Nothing means the destination display changed, so only the host's destination lookup table
    ''' is touched.
    ''' </summary>
    Private Sub McColorCompositeDocument_ImageDisplayChanged(ByVal sender As Object, ByVal mcImage As IQL.Engine.McImage, ByVal display As McDisplayInfo) Handles Me.ImageDisplayChanged
        If mcImage Is Nothing Then
            Me.SetDestinationDisplay(display)
        Else
            Me.SetSourceImage(mcImage, True)
        End If
        Dim args As New ColorCompositeDocumentPropertyChangedEventArgs
        args.ColorCompositeProperty = mcColorCompositeDocumentProperty.mcccdpDisplay
        RaiseEvent PropertyChanged(Me, args)
    End Sub

    ''' <summary>
    ''' The offset frame becomes the source's starting frame, so frames are recounted after the host
    ''' is updated.
    ''' </summary>
    Private Sub McColorCompositeDocument_ImageOffsetChanged(ByVal sender As Object, ByVal mcImage As IQL.Engine.McImage, ByVal offset As McOffset) Handles Me.ImageOffsetChanged
        Me.SetSourceImage(mcImage, True)
        Me.UpdateFramesCount()
        Dim args As New ColorCompositeDocumentPropertyChangedEventArgs
        args.ColorCompositeProperty = mcColorCompositeDocumentProperty.mcccdpOffset
        RaiseEvent PropertyChanged(Me, args)
    End Sub

    ''' <summary>
    ''' Removes the host source that GetIndex locates for the image, then recounts frames from the
    ''' host.
    ''' </summary>
    Private Sub McColorCompositeDocument_ImageRemoved(ByVal sender As Object, ByVal mcImage As IQL.Engine.McImage) Handles Me.ImageRemoved
        Me.RemoveColorCompositeItem(mcImage)
        Me.UpdateFramesCount()
        Dim args As New ColorCompositeDocumentPropertyChangedEventArgs
        args.ColorCompositeProperty = mcColorCompositeDocumentProperty.mcccdpImages
        RaiseEvent PropertyChanged(Me, args)
    End Sub

    ''' <summary>
    ''' Images become host sources before the recount because UpdateFramesCount reads from the host.
    ''' </summary>
    Private Sub McColorCompositeDocument_ImagesAdded(ByVal sender As Object, ByVal alImages As System.Collections.ArrayList) Handles Me.ImagesAdded
        Me.AddColorCompositeItems(alImages)
        Me.UpdateFramesCount()

        Dim args As New ColorCompositeDocumentPropertyChangedEventArgs
        args.ColorCompositeProperty = mcColorCompositeDocumentProperty.mcccdpImages
        RaiseEvent PropertyChanged(Me, args)
    End Sub

    Private Sub McColorCompositeDocument_ImagesCleared(ByVal sender As Object) Handles Me.ImagesCleared
        Me.ClearColorCompositeItems()
        Me.UpdateFramesCount()
        Dim args As New ColorCompositeDocumentPropertyChangedEventArgs
        args.ColorCompositeProperty = mcColorCompositeDocumentProperty.mcccdpImages
        RaiseEvent PropertyChanged(Me, args)
    End Sub

    ''' <summary>
    ''' Returns the image's source lookup tables. When the image is Nothing or is not among the host
    ''' sources, GetIndex gives -1 and the destination tables are returned.
    ''' </summary>
    Friend Function GetLUT(Optional ByVal image As McImage = Nothing) As McLookupTables
        Dim iIndex As Integer = GetIndex(image)
        If 0 <= iIndex AndAlso _
            iIndex < m_mcCompositeHost.SourceCount Then
            Return m_mcCompositeHost.SourceLookupTable(iIndex)
        Else
            Return m_mcCompositeHost.DestLookupTables
        End If
    End Function

    ''' <summary>
    ''' Takes a snapshot only when none is pending, so repeated calls without a Push keep the older
    ''' snapshot.
    ''' </summary>
    Private Sub Backup()
        If Not m_alLastState Is Nothing Then Return
        Backup(m_alLastState, Nothing, 0, Nothing, 0)
    End Sub

    ''' <summary>
    ''' With no pending snapshot nothing is pushed. Clearing the field lets the next Backup capture
    ''' the post-edit state.
    ''' </summary>
    Private Sub Push(ByVal sDescription As String)
        If m_alLastState Is Nothing Then Return
        m_mcUndoStack.Push(Me, 0, , , sDescription, m_alLastState)
        m_alLastState = Nothing
    End Sub

    ''' <summary>
    ''' An image qualifies only if the document has no image set and the image is non-null, has
    ''' exactly one channel, is not already present, is not a set member and is not a preview.
    ''' </summary>
    Public Function CanAdd(ByVal mcImage As McImage) As Boolean
        If Not Me.ImageSet Is Nothing _
            OrElse mcImage Is Nothing _
            OrElse mcImage.NumberOfChannels <> 1 _
            OrElse m_dcImages.ContainsKey(mcImage) _
            OrElse IsSetMember(mcImage) _
            OrElse Commands.Image.Common.IsPreview(mcImage) Then
            Return False
        Else
            Return True
        End If
    End Function 'End Method - CanAdd

    ''' <summary>
    ''' True as soon as any one image qualifies; an empty collection gives False.
    ''' </summary>
    Public Function CanAdd(ByVal mcImages As McImages) As Boolean
        For Each mcImage As McImage In mcImages
            If CanAdd(mcImage) Then
                Return True
            End If
        Next
        Return False
    End Function 'End Method - CanAdd

    ''' <summary>
    ''' Array form of the same any-one rule.
    ''' </summary>
    Public Function CanAdd(ByVal images() As McImage) As Boolean
        For Each image As McImage In images
            If CanAdd(image) Then
                Return True
            End If
        Next
        Return False
    End Function 'End Method - CanAdd

    Private Function IsSetMember(ByVal image As McImage) As Boolean
        'Optimization: only check if we maxed out the product level (i.e. pro/premier)
        If Not ThisApplication.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.PremierSuite) Then
            Return False
        Else
            'We already know we maxed out the product level, start checking if this image is a setmember...
            Return intIsSetMember(image)
        End If
    End Function  'End Function - IsSetMember

    ''' <summary>
    ''' Scans the engine's image sets and stops at the first one that reports the image as a member.
    ''' </summary>
    Private Function intIsSetMember(ByVal image As McImage) As Boolean
        For Each imageSet As McImageSet In ThisApplication.Engine.ImageSets
            If imageSet.IsImageASetMember(image) Then
                Return True
            End If
        Next

        Return False
    End Function  'End Function - intIsSetMember

    ''' <summary>
    ''' Push comes before the add, so the undo entry holds the state without the image. Backup comes
    ''' after, so the next edit starts from the state that includes it.
    ''' </summary>
    Public Sub AddImage(ByVal mcImage As McImage)
        Dim images As New ArrayList

        If CanAdd(mcImage) Then
            images.Add(mcImage)
            Push(String.Format(My.Resources.sAddFormat, mcImage.DisplayName))
            Me.AddImages(images)
            Backup()
        End If
    End Sub

    ''' <summary>
    ''' Adds all available images in the given collection into this document.
    ''' </summary>
    ''' <param name="mcImages">Image collection from which to add images.</param>
    ''' <remarks></remarks>
    Public Sub AddImages(ByVal mcImages As McImages)
        Dim images As New ArrayList

        ' Proceeds when at least one image qualifies. All images are passed on, and the private
        ' overload drops those that do not.
        If CanAdd(mcImages) Then
            'Selected images already removed
            For Each mcImage As McImage In mcImages
                images.Add(mcImage)
            Next
            Push(My.Resources.sAddAllImages)
            AddImages(images)
            Backup()
        End If
    End Sub

    Public Sub AddImages(ByVal images As McImage())
        Dim alImages As New ArrayList

        If Me.CanAdd(images) Then
            For Each mcImage As McImage In images
                alImages.Add(mcImage)
            Next
            Push(My.Resources.sAddAllImages)
            AddImages(alImages)
            Backup()
        End If
    End Sub

    ''' <summary>
    ''' Filters with CanAdd again and pairs each kept image with a new McColorCompositeInfo built
    ''' from it. Both lists are then passed, index for index, to the overload that performs the add.
    ''' </summary>
    Private Sub AddImages(ByVal alImages As ArrayList)
        Dim imagesToAdd As New ArrayList
        Dim listOfColorCompositeInfo As New ArrayList

        For Each image As McImage In alImages
            If CanAdd(image) Then
                imagesToAdd.Add(image)
                listOfColorCompositeInfo.Add(New McColorCompositeInfo(image))
            End If
        Next

        AddImages(imagesToAdd, listOfColorCompositeInfo)
    End Sub

    ''' <summary>
    ''' Cycles red, green, blue, yellow, cyan and magenta by index. Higher indices wrap with Mod 6,
    ''' so index 7 gives 7 Mod 6 = 1, which is green.
    ''' </summary>
    Private Function GetDefaultColor(ByVal index As Integer) As Color
        Select Case index
            Case 0
                Return Color.FromArgb(255, 0, 0)
            Case 1
                Return Color.FromArgb(0, 255, 0)
            Case 2
                Return Color.FromArgb(0, 0, 255)
            Case 3
                Return Color.FromArgb(255, 255, 0)
            Case 4
                Return Color.FromArgb(0, 255, 255)
            Case 5
                Return Color.FromArgb(255, 0, 255)
            Case Else
                Return GetDefaultColor(index Mod 6)
        End Select
    End Function

    ''' <summary>
    ''' Removal needs no image set and an image that is a key of the document.
    ''' </summary>
    Public Function CanRemove(ByVal mcImage As McImage) As Boolean
        If Not Me.ImageSet Is Nothing _
            OrElse (mcImage Is Nothing) _
            OrElse Not m_dcImages.ContainsKey(mcImage) Then
            Return False
        Else
            Return True
        End If
    End Function 'End Method - CanRemove

    ''' <summary>
    ''' Clearing needs no image set and at least one image.
    ''' </summary>
    Public Function CanClear() As Boolean
        If Not Me.ImageSet Is Nothing _
            OrElse m_dcImages.Count <= 0 Then
            Return False
        Else
            Return True
        End If
    End Function 'End Method - CanClear

    ''' <summary>
    ''' Fits one image: the range from uGetBestFitLuminanceRange, called with 1.0, becomes its black
    ''' and white levels in the image's own units.
    ''' </summary>
    Public Sub BestFitDisplay(ByVal mcImage As McImage)
        If mcImage Is Nothing Then
            'CANNOT CALCULATE
            Exit Sub
        End If
        'Displayed only
        Dim result() As Double = Commands.Image.Common.uGetBestFitLuminanceRange(mcImage, 1.0F)
        SetBWLevels(mcImage, result(0), result(1))
    End Sub

    Public Sub BestFitDisplay(ByVal channelsOption As mcColorCompositeBestFitOptions)
        ' The empty check matters because the extremes and average helpers call Min and Average,
        ' which throw on an empty list.
        If m_dcImages.Count = 0 Then Exit Sub
        Select Case channelsOption
            Case mcColorCompositeBestFitOptions.mcccbfoExtremes
                ' Worked example: image A has range 0..255 and fit 51..204, giving 0.2 and 0.8.
                ' Image B has range 0..4095 and fit 409.5..2047.5, giving 0.1 and 0.5. Extremes
                ' yields 0.1 and 0.8, so A gets 25.5..204 and B gets 409.5..3276.
                Dim result() As Double = GetBestFitExtremesNorm()
                For Each mcImage As McImage In m_dcImages.Keys
                    SetBWLevelsNorm(mcImage, result(0), result(1))
                Next
            ' Each image keeps its own fit, with no normalization.
            Case mcColorCompositeBestFitOptions.mcccbfoSeparately
                'Displayed only.
                For Each mcImage As McImage In m_dcImages.Keys
                    Dim result() As Double = Commands.Image.Common.uGetBestFitLuminanceRange(mcImage, 1.0F)
                    SetBWLevels(mcImage, result(0), result(1))
                Next
            ' For the same two images, the average is 0.15 and 0.65, mapped back into each image's
            ' range.
            Case mcColorCompositeBestFitOptions.mcccbfoAverage
                Dim result() As Double = GetBestFitAverageNorm()
                For Each mcImage As McImage In m_dcImages.Keys
                    SetBWLevelsNorm(mcImage, result(0), result(1))
                Next
        End Select
    End Sub

    Private Function GetBestFitExtremesNorm() As Double()
        Dim blackLevels As New List(Of Double)       'always normalized to image's range
        Dim whiteLevels As New List(Of Double)

        For Each mcImage As McImage In m_dcImages.Keys
            Dim result() As Double = Commands.Image.Common.uGetBestFitLuminanceRange(mcImage, 1.0F)
            ' Normalizes to 0..1 within the image's range so images with different ranges can be
            ' combined: range 0..255 with a black of 51 gives (51-0)/(255-0) = 0.2.
            blackLevels.Add((result(0) - mcImage.RangeMin) / (mcImage.RangeMax - mcImage.RangeMin))
            whiteLevels.Add((result(1) - mcImage.RangeMin) / (mcImage.RangeMax - mcImage.RangeMin))
        Next
        ' Keeps the lowest black and the highest white, so the shared window covers every image's
        ' own fit.
        Return New Double() {blackLevels.Min(), whiteLevels.Max()}
    End Function

    Private Function GetBestFitAverageNorm() As Double()
        Dim blackLevels As New List(Of Double)       'always normalized to image's range
        Dim whiteLevels As New List(Of Double)

        For Each mcImage As McImage In m_dcImages.Keys
            Dim result() As Double = Commands.Image.Common.uGetBestFitLuminanceRange(mcImage, 1.0F)
            blackLevels.Add((result(0) - mcImage.RangeMin) / (mcImage.RangeMax - mcImage.RangeMin))
            whiteLevels.Add((result(1) - mcImage.RangeMin) / (mcImage.RangeMax - mcImage.RangeMin))
        Next
        ' Takes the mean of each bound across images.
        Return New Double() {blackLevels.Average(), whiteLevels.Average()}
    End Function

    ''' <summary>
    ''' Same as the single-image BestFitDisplay, but uses uGetTrueLuminanceRange, which takes no
    ''' extra argument.
    ''' </summary>
    Public Sub TrueRangeDisplay(ByVal mcImage As McImage)
        If mcImage Is Nothing Then
            'CANNOT CALCULATE
            Exit Sub
        End If
        'Displayed only
        Dim result() As Double = Commands.Image.Common.uGetTrueLuminanceRange(mcImage)
        SetBWLevels(mcImage, result(0), result(1))
    End Sub

    ''' <summary>
    ''' The same three modes as BestFitDisplay, built on true luminance ranges.
    ''' </summary>
    Public Sub TrueRangeDisplay(ByVal channelsOption As mcColorCompositeBestFitOptions)
        If m_dcImages.Count = 0 Then Exit Sub
        Select Case channelsOption
            Case mcColorCompositeBestFitOptions.mcccbfoExtremes
                Dim result() As Double = GetTrueRangeExtremesNorm()
                For Each mcImage As McImage In m_dcImages.Keys
                    SetBWLevelsNorm(mcImage, result(0), result(1))
                Next
            Case mcColorCompositeBestFitOptions.mcccbfoSeparately
                'Displayed only.
                For Each mcImage As McImage In m_dcImages.Keys
                    Dim result() As Double = Commands.Image.Common.uGetTrueLuminanceRange(mcImage)
                    SetBWLevels(mcImage, result(0), result(1))
                Next
            Case mcColorCompositeBestFitOptions.mcccbfoAverage
                Dim result() As Double = GetTrueRangeAverageNorm()
                For Each mcImage As McImage In m_dcImages.Keys
                    SetBWLevelsNorm(mcImage, result(0), result(1))
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Normalized like GetBestFitExtremesNorm, keeping the lowest black and the highest white.
    ''' </summary>
    Private Function GetTrueRangeExtremesNorm() As Double()
        Dim blackLevels As New List(Of Double)       'always normalized to image's range
        Dim whiteLevels As New List(Of Double)

        For Each mcImage As McImage In m_dcImages.Keys
            Dim result() As Double = Commands.Image.Common.uGetTrueLuminanceRange(mcImage)
            blackLevels.Add((result(0) - mcImage.RangeMin) / (mcImage.RangeMax - mcImage.RangeMin))
            whiteLevels.Add((result(1) - mcImage.RangeMin) / (mcImage.RangeMax - mcImage.RangeMin))
        Next
        Return New Double() {blackLevels.Min(), whiteLevels.Max()}
    End Function

    ''' <summary>
    ''' Normalized like GetBestFitAverageNorm, returning the mean of each bound.
    ''' </summary>
    Private Function GetTrueRangeAverageNorm() As Double()
        Dim blackLevels As New List(Of Double)       'always normalized to image's range
        Dim whiteLevels As New List(Of Double)

        For Each mcImage As McImage In m_dcImages.Keys
            Dim result() As Double = Commands.Image.Common.uGetTrueLuminanceRange(mcImage)
            blackLevels.Add((result(0) - mcImage.RangeMin) / (mcImage.RangeMax - mcImage.RangeMin))
            whiteLevels.Add((result(1) - mcImage.RangeMin) / (mcImage.RangeMax - mcImage.RangeMin))
        Next
        Return New Double() {blackLevels.Average(), whiteLevels.Average()}
    End Function

    ''' <summary>
    ''' Writes levels through ImageDisplay so the change is undoable and the host is synced. State
    ''' is forced to Checked, and Reload is cleared so m_updateTimer_Tick will not overwrite these
    ''' levels.
    ''' </summary>
    Private Sub SetBWLevels(ByVal image As McImage, ByVal blackLevel As Double, ByVal whiteLevel As Double)
        Dim display As McDisplayInfo = Me.ImageDisplay(image)
        display.BLevel = blackLevel
        display.WLevel = whiteLevel
        display.State = CheckState.Checked
        display.Reload = False
        Me.ImageDisplay(image) = display
    End Sub

    ''' <summary>
    ''' Inverse of the normalization: level * (max - min) + min. For example, 0.1 on range 0..4095
    ''' gives 409.5, and 0.8 on range 0..255 gives 204.
    ''' </summary>
    Private Sub SetBWLevelsNorm(ByVal image As McImage, ByVal blackLevel As Double, ByVal whiteLevel As Double)
        SetBWLevels(image, blackLevel * (image.RangeMax - image.RangeMin) + image.RangeMin, _
                       whiteLevel * (image.RangeMax - image.RangeMin) + image.RangeMin)
    End Sub

    ''' <summary>
    ''' Nothing resets every image, one recursive call each, so each changed image gets its own undo
    ''' entry. Otherwise the display is reset, made visible and kept from reloading.
    ''' </summary>
    Public Sub ResetDisplay(ByVal mcImage As McImage)
        If mcImage Is Nothing Then
            For Each image As McImage In m_dcImages.Keys
                ResetDisplay(image)
            Next
        Else
            Dim display As McDisplayInfo = Me.ImageDisplay(mcImage)
            display.Reset()
            display.State = CheckState.Checked
            display.Reload = False
            Me.ImageDisplay(mcImage) = display
        End If
    End Sub

    ''' <summary>
    ''' The reset goes through a local copy and then the setter, so undo and host sync run; an
    ''' offset that was already reset makes no entry.
    ''' </summary>
    Public Sub ResetOffset(ByVal mcImage As McImage)
        Dim offset As McOffset = Me.ImageOffset(mcImage)
        offset.Reset()
        Me.ImageOffset(mcImage) = offset
    End Sub

    ''' <summary>
    ''' Same local-copy-then-setter pattern as ResetOffset, applied to binning.
    ''' </summary>
    Public Sub ResetBinning(ByVal mcImage As McImage)
        Dim binning As McBinning = Me.ImageBinning(mcImage)
        binning.Reset()
        Me.ImageBinning(mcImage) = binning
    End Sub

    ''' <summary>
    ''' Host execution is switched off while sources are added and back on afterward. SetSourceImage
    ''' gets False so that it does not switch execution back on partway through the loop.
    ''' </summary>
    Private Sub AddColorCompositeItems(ByVal alImages As ArrayList)
        'PREVENT UPDATE UNTIL ALL SOURCES ADDED SUCCESSFULLY
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfNone

        'FILL CORRECT SOURCE IMAGES
        For Each mcImage As McImage In alImages
            m_mcCompositeHost.AddSource(mcImage)
            SetSourceImage(mcImage, False)
        Next

        'ENABLE HOST
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfOKToExecute
    End Sub

    ''' <summary>
    ''' The index has to be looked up while the image is still among the host sources; the host is
    ''' paused around the removal.
    ''' </summary>
    Private Sub RemoveColorCompositeItem(ByVal mcImage As McImage)
        Dim iIndex As Integer = GetIndex(mcImage)

        'PREVENT UPDATE UNTIL ALL SOURCES ADDED SUCCESSFULLY
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfNone

        'REMOVE SOURCE
        m_mcCompositeHost.RemoveSource(iIndex)

        'ENABLE HOST
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfOKToExecute
    End Sub

    ''' <summary>
    ''' RemoveSource is called with -1, with host execution paused around the call.
    ''' </summary>
    Private Sub ClearColorCompositeItems()
        'PREVENT UPDATE UNTIL ALL SOURCES ADDED SUCCESSFULLY
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfNone

        'CLEAR SOURCES
        m_mcCompositeHost.RemoveSource(-1)

        'ENABLE HOST
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfOKToExecute
    End Sub

    ''' <summary>
    ''' Copies brightness, contrast and gamma onto the first destination lookup table and realizes
    ''' it with execution paused. Black and white levels are not applied to the destination.
    ''' </summary>
    Private Sub SetDestinationDisplay(ByVal display As McDisplayInfo)
        Dim lut As McLookupTable

        'Synch the background with the resulting composite lookup table.
        lut = m_mcCompositeHost.DestLookupTables(0)

        'PREVENT UPDATE UNTIL ALL SOURCES ADDED SUCCESSFULLY
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfNone

        lut.Brightness = display.Brightness
        lut.Contrast = display.Contrast
        lut.Gamma = display.Gamma
        lut.Realize()

        'ENABLE HOST
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfOKToExecute
    End Sub

    ''' <summary>
    ''' Pushes one image's stored settings into the host, or into its image set channel when the
    ''' document has a set. bSetUpdateFlag controls whether this call pauses and re-enables host
    ''' execution itself; callers that have already paused it pass False.
    ''' </summary>
    Private Sub SetSourceImage(ByVal mcImage As McImage, ByVal bSetUpdateFlag As Boolean)
        Dim iIndex As Integer = GetIndex(mcImage)
        Dim mcImageChannel As McImageSetImageChannel = GetChannel(mcImage)

        'PREVENT UPDATE UNTIL ALL SOURCES ADDED SUCCESSFULLY
        If bSetUpdateFlag Then
            m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfNone
        End If

        ' With an image set, the info applies itself to the channel from GetChannel. Otherwise
        ' color, offset, starting frame, binning and levels are written to the host directly.
        ' Offset Y is sent negated, and GetInfoFromHost negates it back, so Y = 5 is sent as -5
        ' and read back as 5.
        If Not Me.ImageSet Is Nothing Then
            m_dcImages(mcImage).ApplyTo(mcImageChannel)
        Else
            'Synch the source color with the image color.
            m_mcCompositeHost.SourceColor(iIndex) = Adjust.ShFns.IndexFrom(Me.ImageColor(mcImage).Color)

            'Synch source offset for the current image.
            m_mcCompositeHost.SourceOffsetXY(iIndex) = New Integer() {Me.ImageOffset(mcImage).X, -Me.ImageOffset(mcImage).Y}
            ' The offset's frame becomes the source's starting frame.
            m_mcCompositeHost.SourceStartingFrame(iIndex) = Me.ImageOffset(mcImage).Frame

            'Synch source binning corrections for the current image.
            m_mcCompositeHost.SourceBinningCorrectionXY(iIndex) = New Integer() {Me.ImageBinning(mcImage).X, Me.ImageBinning(mcImage).Y}

            'Synch source intensity and rangess for the current image.
            Dim lut As McLookupTable = m_mcCompositeHost.SourceLookupTable(iIndex)(0)
            ' Each level is read through ImageDisplay from the dictionary, and Realize is called
            ' only after all five are set.
            lut.Brightness = Me.ImageDisplay(mcImage).Brightness
            lut.Contrast = Me.ImageDisplay(mcImage).Contrast
            lut.Gamma = Me.ImageDisplay(mcImage).Gamma
            lut.BlackLevel = Me.ImageDisplay(mcImage).BLevel
            lut.WhiteLevel = Me.ImageDisplay(mcImage).WLevel
            lut.Realize()
        End If

        'Synch the state of the current image with the corresponding source in the composite host control.
        m_mcCompositeHost.SourceStatus(iIndex, mcCompositeHostSourceStatusFlags.mcchssfMissing) = _
            IIf(Me.ImageDisplay(mcImage).State = CheckState.Indeterminate, mcCompositeHostSourceStatusFlags.mcchssfMissing, mcCompositeHostSourceStatusFlags.mcchssfNone)
        ' Visibility maps to two independent host flags: Indeterminate sets Missing, Unchecked
        ' sets ShowAsDisabled, and Checked clears both. This runs for both the image set and the
        ' host paths.
        m_mcCompositeHost.SourceStatus(iIndex, mcCompositeHostSourceStatusFlags.mcchssfShowAsDisabled) = _
            IIf(Me.ImageDisplay(mcImage).State = CheckState.Unchecked, mcCompositeHostSourceStatusFlags.mcchssfShowAsDisabled, mcCompositeHostSourceStatusFlags.mcchssfNone)

        'ENABLE HOST
        If bSetUpdateFlag Then
            m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfOKToExecute
        End If
    End Sub

    ''' <summary>
    ''' GetIndex gives -1 for Nothing or for an image that is not found, and that value is passed to
    ''' the host as the background index.
    ''' </summary>
    Private Sub SetBackImage(ByVal mcImage As McImage)
        Dim iIndex As Integer = GetIndex(mcImage)

        'PREVENT UPDATE UNTIL ALL SOURCES ADDED SUCCESSFULLY
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfNone

        m_mcCompositeHost.BackgroundIndex = iIndex

        'ENABLE HOST
        m_mcCompositeHost.Status(mcCompositeHostStatusFlags.mcchsfOKToExecute) = mcCompositeHostStatusFlags.mcchsfOKToExecute
    End Sub

    ''' <summary>
    ''' The frames count is 0 when there are no sources or no dimensions. FramesCountChanged fires
    ''' only when the new count differs from the cached one.
    ''' </summary>
    Private Sub UpdateFramesCount()
        Dim iIndex As Integer = 0
        Dim oFileName As Object = Nothing, oStorageType As Object = Nothing, _
            oDimensions As Object = Nothing, oMax As Object = Nothing, oMin As Object = Nothing, _
            oStepInfo As Object = Nothing, oTimeInfo As Object = Nothing, _
            bVariableSize As Boolean = Nothing

        Dim iFramesCount As Integer = 0

        If m_mcCompositeHost.SourceCount > 0 Then
            ' Only source index 0 is queried. The ByRef object arguments receive the host's
            ' description, and only oDimensions is used, reduced with Adjust.ShFns.Max.
            m_mcCompositeHost.GetInfo(Nothing, iIndex, oFileName, bVariableSize, oStorageType, oDimensions, oMax, oMin, oStepInfo, oTimeInfo)
            If Not oDimensions Is Nothing Then
                iFramesCount = Adjust.ShFns.Max(oDimensions)
            End If
        End If

        If m_iFramesCount <> iFramesCount Then
            m_iFramesCount = iFramesCount
            RaiseEvent FramesCountChanged(Me, iFramesCount)
        End If
    End Sub

    ''' <summary>
    ''' Finds an image's position among the host sources by reference. An entry matches if it is the
    ''' image or image.Frame(-2), or if it is an array containing either; the first match wins.
    ''' Nothing or no match gives -1, which GetLUT and SetBackImage rely on.
    ''' </summary>
    Private Function GetIndex(ByVal image As McImage) As Integer
        Dim alImages As System.Array = m_mcCompositeHost.Sources(-1)

        If Not image Is Nothing Then
            For iIndex As Integer = 0 To alImages.Length - 1
                Dim element As Object = alImages(iIndex)
                'compare base image
                If element Is image Then
                    Return iIndex
                ElseIf element Is image.Frame(-2) Then
                    Return iIndex
                ElseIf TypeOf (element) Is System.Array Then
                    For Each item As Object In element
                        'compare every image in this index
                        If item Is image Then
                            Return iIndex
                        ElseIf item Is image.Frame(-2) Then
                            Return iIndex
                        End If
                    Next
                End If
            Next
        End If
        Return -1
    End Function

    Private Function GetChannel(ByVal image As McImage) As McImageSetChannel
        Dim oImageSet As McImageSet = Me.ImageSet
        Dim iChannel As Integer = 0

        ' Walks the set's sources along the channel dimension at its current location, counting
        ' positions. It returns the channel at the position of the first source whose image is
        ' this image, and Nothing when there is no set or no match.
        If Not oImageSet Is Nothing Then
            'Location & Dimension does not matter for Color Composite
            For Each imageSetSource As McImageSetSource In oImageSet.GetSourcesAlongDimension(oImageSet.GetCurrentLocation(), mcImageSetDimensions.mcisdChannel, -1)
                If imageSetSource.Image Is image Then
                    Return oImageSet.Channels(iChannel)
                End If
                iChannel += 1
            Next
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds an info from the host's current state for a source index, starting from the image's
    ''' defaults. It is the read-back counterpart of SetSourceImage.
    ''' </summary>
    Private Function GetInfoFromHost(ByVal index As Integer, ByVal image As McImage) As McColorCompositeInfo
        'INITIALIZE WITH DEFAULTS
        Dim info As New McColorCompositeInfo(image)

        'COLOR
        Dim color As McColor = info.Color
        Dim okColor As System.Drawing.Color = Adjust.ShFns.ColorFrom(m_mcCompositeHost.SourceColor(index))
        ' Color is re-initialized only when the host's color differs from the default; otherwise
        ' the default color is kept.
        If info.Color.Color <> okColor Then
            color.Init(okColor)
            info.Color = color
        End If

        'LUT
        Dim lut As McLookupTable = m_mcCompositeHost.SourceLookupTable(index)(0)
        Dim display As McDisplayInfo = info.DisplayInfo
        display.Brightness = lut.Brightness
        display.Contrast = lut.Contrast
        display.Gamma = lut.Gamma
        display.WLevel = lut.WhiteLevel
        display.BLevel = lut.BlackLevel

        'VisibilityState
        If m_mcCompositeHost.SourceStatus(index, mcCompositeHostSourceStatusFlags.mcchssfMissing) = _
            mcCompositeHostSourceStatusFlags.mcchssfMissing Then
            ' Missing takes precedence over ShowAsDisabled, and a source with neither flag reads
            ' as Checked.
            display.State = CheckState.Indeterminate
        ElseIf m_mcCompositeHost.SourceStatus(index, mcCompositeHostSourceStatusFlags.mcchssfShowAsDisabled) = _
            mcCompositeHostSourceStatusFlags.mcchssfShowAsDisabled Then
            display.State = CheckState.Unchecked
        Else
            display.State = CheckState.Checked
        End If
        info.DisplayInfo = display

        'OFFSETS
        Dim offset As McOffset = info.Offset
        offset.X = CInt(m_mcCompositeHost.SourceOffsetXY(index).x)
        ' Negated to undo the sign flip that SetSourceImage applies.
        offset.Y = CInt(-m_mcCompositeHost.SourceOffsetXY(index).y)
        offset.Frame = CInt(m_mcCompositeHost.SourceStartingFrame(index))
        info.Offset = offset

        'BINNING
        Dim binning As McBinning = info.Binning
        binning.X = CInt(m_mcCompositeHost.SourceBinningCorrectionXY(index).x)
        binning.Y = CInt(m_mcCompositeHost.SourceBinningCorrectionXY(index).y)
        info.Binning = binning

        Return info
    End Function

    ''' <summary>
    ''' Creates an image based on the document content.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateImage() As McImage
        ' Composites only when the document has images and otherwise returns Nothing. The result
        ' receives the shared calibrations, which are Nothing when the images disagree.
        Dim mcImage As McImage = Nothing

        If m_dcImages.Count > 0 Then
            mcImage = m_mcCompositeHost.ExecuteComposite(mcCompositeHostExecuteFlags.mcchefNone)
            mcImage.SpatialCalibration = Me.SpatialCalibration
            mcImage.IntensityCalibration = Me.IntensityCalibration
        End If

        Return mcImage
    End Function 'End Method - CreateImage

    ''' <summary>
    ''' Creates an image set based on the document content.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateImageSet(ByVal dimension As mcImageSetDimensions) As McImageSet
        ' Builds a new engine image set with one channel per document image. Each channel holds a
        ' copy trimmed to the frames common to all images after their frame offsets. Returns
        ' Nothing outside the premier tier or for an empty document.
        Dim imageSet As McImageSet = Nothing

        'Optimization: only create a set if this feature is available (i.e. premier suite)
        If Not ThisApplication.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.PremierSuite) Then
            Return Nothing
        End If

        If m_dcImages.Count > 0 Then
            Dim imageSets As McImageSets = ThisApplication.Engine.ImageSets()
            ' The set is added to the engine's collection under the untitled name before any
            ' images are copied into it.
            imageSet = imageSets.Add(My.Resources.sUntitled)

            'Find dimension based on images.
            dimension = GetDimension(dimension)

            'Calculate common frames count.
            Dim iFramesCount As Integer = GetFramesCount()

            'ADD IMAGES BY CHANNEL
            For Each image As McImage In m_dcImages.Keys
                Dim info As McColorCompositeInfo = m_dcImages(image)
                ' Frames start at the image's offset frame and run for the common count: an offset
                ' of 2 with a count of 3 copies frames 2, 3 and 4.
                Dim iFrames() As Integer = GetFrames(info.Offset.Frame, iFramesCount)
                ' Copies the full width and height as a modifiable duplicate containing only the
                ' selected frames, importing default properties and all custom lookup tables.
                Dim imageCopy As McImage = image.CopyToNewImage(New Integer() {0, 0, image.Width, image.Height}, image.DisplayName, mcImageCreateFlags.mcicfCreateModifiableDuplicate, , -1, True, False, iFrames, mcImportPropertiesFlags.mcifImportPropertiesDefault Or mcImportPropertiesFlags.mcifImportAllCustomLookupTables)
                ' The info is applied twice: to the copied image here and to its channel once that
                ' channel exists.
                info.ApplyTo(imageCopy)

                Dim imageSetExtents As New McImageSetExtents
                ' The copy's frames run along the resolved dimension.
                imageSetExtents.Add(dimension, imageCopy.FrameCount)
                Dim imageSetLocation As New McImageSetLocations
                ' The channel location is the current channel count, so images take channels 0, 1,
                ' 2 in loop order.
                imageSetLocation.Add(mcImageSetDimensions.mcisdChannel, imageSet.Channels.Count)
                imageSet.AddImage(imageCopy, imageSetExtents, imageSetLocation)
                'Fix the back image.
                Dim channel As McImageSetImageChannel = imageSet.Channels(imageSet.Channels.Count - 1)
                ' The channel just added is the last one, and it is flagged as the background when
                ' its source is the document's back image.
                If image Is m_mcBackImage Then
                    channel.DisplayFlags = mcImageSetDisplayFlags.mcisdfIsBackgroundImage
                End If
                info.ApplyTo(channel)
            Next

            imageSet.ParentCollection = Nothing
        End If

        Return imageSet
    End Function 'End Method - CreateImageSet

    Private Function GetDimension(ByVal dimension As mcImageSetDimensions) As mcImageSetDimensions
        ' A caller's dimension is kept when it is focal planes, luminaires, positions or times.
        ' Otherwise it is derived from the images: a value all images share is used, and
        ' disagreement gives times. For example, two position stacks give positions, while a
        ' position stack and a focal stack give times.
        If Not (dimension = mcImageSetDimensions.mcisdFocalPlanes Or _
                dimension = mcImageSetDimensions.mcisdLuminaires Or _
                dimension = mcImageSetDimensions.mcisdPositions Or _
                dimension = mcImageSetDimensions.mcisdTimes) Then
            'Find dimension based on images.
            dimension = -1
            For Each image As McImage In m_dcImages.Keys
                If dimension = -1 Then
                    dimension = GetDimension(image)
                ElseIf dimension <> GetDimension(image) Then
                    dimension = -1
                    Exit For
                End If
            Next
            If dimension = -1 Then
                dimension = mcImageSetDimensions.mcisdTimes
            End If
        End If
        Return dimension
    End Function

    Private Function GetDimension(ByVal image As McImage) As mcImageSetDimensions
        ' Starts at -1 to mean undecided until the first frame sets a kind.
        Dim dimension As mcImageSetDimensions = -1
        Dim x As Double
        Dim y As Double
        Dim z As Double
        ' Positions requires a valid XY on every frame, with each XY differing from the previous
        ' frame's. Focal planes requires a valid Z on every frame, with each Z differing from the
        ' previous. XY is tested before Z, and any invalid or repeated position falls back to
        ' times. For example, Z values 0, 1, 2 with no XY give focal planes, while Z values 0, 0
        ' give times.
        For Each frame As McFrame In image.Frames()
            If dimension = -1 Then
                If frame.IsXYPositionValid Then
                    dimension = mcImageSetDimensions.mcisdPositions
                    x = frame.XPosition
                    y = frame.YPosition
                ElseIf frame.IsZPositionValid Then
                    dimension = mcImageSetDimensions.mcisdFocalPlanes
                    z = frame.ZPosition
                Else
                    dimension = -1
                    Exit For
                End If
            ElseIf dimension = mcImageSetDimensions.mcisdPositions _
                AndAlso frame.IsXYPositionValid Then
                ' A repeat is a frame whose X and Y both equal the previous frame's.
                If x <> frame.XPosition OrElse y <> frame.YPosition Then
                    x = frame.XPosition
                    y = frame.YPosition
                Else
                    dimension = -1
                    Exit For
                End If
            ElseIf dimension = mcImageSetDimensions.mcisdFocalPlanes _
                AndAlso frame.IsZPositionValid Then
                If z <> frame.ZPosition Then
                    z = frame.ZPosition
                Else
                    dimension = -1
                    Exit For
                End If
            Else
                dimension = -1
                Exit For
            End If
        Next

        If dimension = -1 Then
            dimension = mcImageSetDimensions.mcisdTimes
        End If

        Return dimension
    End Function

    ''' <summary>
    ''' Smallest frame count left after each image's frame offset. For example, 10 frames with
    ''' offset 2 leaves 8 and 6 frames with offset 0 leaves 6, so the result is 6. An empty document
    ''' gives 0.
    ''' </summary>
    Friend Function GetFramesCount() As Integer
        Dim framesCount As Integer = 0
        For Each image As McImage In m_dcImages.Keys
            If framesCount = 0 Then
                framesCount = image.FrameCount - m_dcImages(image).Offset.Frame
            Else
                framesCount = Math.Min(framesCount, image.FrameCount - m_dcImages(image).Offset.Frame)
            End If
        Next
        Return framesCount
    End Function

    ''' <summary>
    ''' Consecutive frame indices from start; a count of 0 or less gives an empty array.
    ''' </summary>
    Private Function GetFrames(ByVal start As Integer, ByVal framesCount As Integer) As Integer()
        Dim frames As New List(Of Integer)
        For i As Integer = 0 To framesCount - 1
            frames.Add(start + i)
        Next
        Return frames.ToArray()
    End Function
#End Region
End Class
