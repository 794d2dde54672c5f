' Capture and preview helpers for the add-in. They read a device's binning factors, save an
' acquired image to a new numbered disk file or into a database node, check whether a file format
' can write a compression for an image type, refresh the device panel while preview drawing is
' suspended, and switch preview on or off with a bounded wait. They also estimate how many
' buffered frames fit in virtual memory. The methods share the class fields for file format,
' compression, quality and folder, the device list and the FPS timer. When ValidateFormat fails,
' AcquireSaveToFile writes its uncompressed TIFF fallback back into those fields, so the fallback
' also applies to later file and database saves. FastFramesCount takes its binning from
' GetBinningValue.
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Application
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows.Forms
Imports System.IO

Partial Public Class McAddInCaptureControls
    Implements IMcAddInCaptureControls, QuavoFen.IQL.Application.IRibbonExtensibility, Extensibility.IDTExtensibility2


#Region "capture/preview functions"

    ''' <summary>
    ''' Fills BinValue(0) and BinValue(1) with the x and y sub-sampling factors, so the caller must
    ''' pass an array of at least two elements. It returns False when the device cannot be found.
    ''' The 1x1 exits taken when no usable value exists also return False, because Exit Function
    ''' keeps the default result. A device with no binning attribute gets 1x1 and True.
    ''' </summary>
    Public Function GetBinningValue(ByVal CaptDevice As Object, ByRef BinValue() As Integer, Optional ByVal bPreview As Boolean = False) As Boolean
        Dim CaptDeviceInfo As New CaptureDeviceInfo
        Dim CaptDev As New McCaptDevice
        Dim iIdx As Integer
        Dim CaptDevAttr As McCaptDevAttribute

        Dim BinningInfo, vAttrValue As Object
        Dim xBin, yBin As Integer


        If Not GetCaptDevice(CaptDevice, iIdx, CaptDeviceInfo, CaptDev) Then Exit Function

        ' get binning info (sub-sampling factors)
        If CaptDev.IsSupported(mcCaptAttrIDs.mcCaptAttrBinning) Then
            CaptDevAttr = CaptDev.Attributes(mcCaptAttrIDs.mcCaptAttrBinning)
            ' Preview uses the preview value only when the attribute supports one; a preview
            ' request without that support falls back to 1x1.
            If bPreview AndAlso CaptDevAttr.SupportPvw Then
                vAttrValue = CaptDevAttr.PvwValue
            ElseIf Not bPreview Then
                vAttrValue = CaptDevAttr.Value
            Else
                BinValue(0) = 1
                BinValue(1) = 1
                Exit Function
            End If

            If Not IsArray(vAttrValue) Then
                BinValue(0) = 1
                BinValue(1) = 1
                Exit Function
            End If

            ' The raw pair is not yet the factor: depending on the attribute flags it is a table
            ' column index, a power-of-two exponent or the factor itself.
            xBin = vAttrValue(0)
            yBin = vAttrValue(1)

            ' get value of sub sampling values for each sub-sampling factor
            If (CaptDevAttr.Flags And mcCaptAttrFlags.mcCaptAttrFlagsTable) Then
                ' Table form: row 0 holds x factors and row 1 holds y factors, indexed by the raw
                ' values. For example, xBin = 2 reads BinningInfo(0, 2).
                BinningInfo = CaptDevAttr.TableValue
                BinValue(0) = BinningInfo(0, xBin)
                BinValue(1) = BinningInfo(1, yBin)
            Else
                ' get the values for x and y
                If ((CaptDevAttr.Flags And mcCaptAttrFlags.mcCaptAttrFlagsPwrOf2) <> 0) Then
                    ' Power-of-two form: a raw value of 3 gives a factor of 8. The Double from ^
                    ' is converted to Integer on assignment.
                    BinValue(0) = 2 ^ xBin
                    BinValue(1) = 2 ^ yBin
                Else
                    BinValue(0) = xBin
                    BinValue(1) = yBin
                End If

            End If


        Else
            BinValue(0) = 1
            BinValue(1) = 1
        End If


        Return True
    End Function


    ''' <summary>
    ''' Saves the image as a file in m_FilePath under a name not yet on disk. It returns True only
    ''' when an 8-bit planar copy had to be made for the stream; that copy is closed here. The
    ''' caller keeps ownership of pImage.
    ''' </summary>
    Private Function AcquireSaveToFile(ByVal pImage As McImage, ByVal sDispName As String, ByVal pDevice As McCaptDevice, ByVal iDeviceIndex As Integer) As Boolean
        'save to disk file
        Dim pInputImage As McImage = Nothing
        Dim bAcquire As Boolean = False
        Dim FilePath As String
        Dim iImageType As McImageType
        Dim iStrmImageType As McImageType
        Dim Strm As McStream


        If Not pImage Is Nothing Then
            Strm = CObj(pImage).File

            If Not Strm Is Nothing Then
                ' The image type is only looked up when the image has a file stream. Otherwise it
                ' stays Nothing, ValidateFormat returns False, and the format is forced to
                ' uncompressed TIFF.
                iImageType = GetMcImageType(pDevice, True)
            Else
                iImageType = Nothing
            End If

            ' The fallback overwrites the shared format and compression fields, not just this
            ' save.
            If Not ValidateFormat(iImageType, m_FileFormat, m_FileCompression) Then
                m_FileFormat = "tif"
                m_FileCompression = mcscCompression.mcscCompressNone
            End If
            If Not Strm Is Nothing Then
                Strm.Format = m_FileFormat
                Strm.Compression = m_FileCompression
            End If

            iStrmImageType = New McImageType
            If Not Strm Is Nothing AndAlso Not (Strm.SupportsImageType(iImageType)) Then
                ' When the stream cannot write the image's type, an unsigned 8-bit planar copy is
                ' made with the same interpretation and channel count.
                iStrmImageType.Initialize(mcOrganization.mcOrganizationPlanar, mcPixelDataType.mcTypeUInt, iImageType.Interpretation, 8, iImageType.NumberOfChannels)
                pInputImage = pImage.ConvertEx(iStrmImageType, mcImageConversionFlags.mcImgConvertFillOutputImage, , , mcImageCreateFlags.mcImageCreateAlloc)
                bAcquire = True
            Else
                pInputImage = pImage
            End If

            ' Set Compression Quality
            If Not Strm Is Nothing AndAlso Not Strm.SubClass Is Nothing Then
                ' The quality setting is tried as CompressionQuality and then as CompressionLevel.
                ' Failure of both is ignored and the save goes ahead.
                Try
                    Strm.Attributes("CompressionQuality") = m_FileQuality
                Catch exCompression As Exception
                    Try
                        'try setting the compression level
                        Strm.Attributes("CompressionLevel") = m_FileQuality
                    Catch exLevel As Exception
                        'do nothing
                    End Try
                End Try
            End If

            ' Replaces the extension with the current format, so "img.tif" with format "jpg"
            ' becomes "img.jpg".
            sDispName = System.IO.Path.GetFileNameWithoutExtension(sDispName)
            sDispName = sDispName + "." + m_FileFormat

            pInputImage.DisplayName = sDispName
            Strm = Nothing
        End If

        ' The trailing backslash is added to the field itself, so it stays for later calls.
        If Not (m_FilePath.EndsWith("\")) Then
            m_FilePath = m_FilePath + "\"
        End If
        FilePath = m_FilePath + sDispName

        ' try to find a file name that does not yet exists in disk
        ' try first with the pImage name
        sDispName = System.IO.Path.GetFileNameWithoutExtension(sDispName)
        Try

            Dim index As Integer
            ' reg is the name without trailing digits, and the digits left over become the
            ' starting index. "Capture12" gives reg "Capture" and index 12. "Image" leaves an
            ' empty string, which fails to parse, so index is 1. An all-digit name gives an empty
            ' reg and parses whole.
            Dim reg As String = Regex.Replace(sDispName, "\d*$", "")

            If Not String.IsNullOrEmpty(reg) Then
                sDispName = sDispName.Replace(reg, "")
            End If

            If Not Integer.TryParse(sDispName, index) Then
                index = 1
            End If

            Dim filename As FileInfo = New FileInfo(FilePath)

            ' The first path tried is the original name. Each clash then tries reg plus the next
            ' index, so an existing "Capture12.tif" leads to "Capture13.tif", and an existing
            ' "Image.tif" leads to "Image2.tif".
            While ((filename.Exists) And (index <= Integer.MaxValue))
                index = index + 1
                FilePath = String.Format("{0}{1}{2}.{3}", m_FilePath, reg, index, m_FileFormat)
                filename = New FileInfo(FilePath)
            End While

            pInputImage.SaveAs(FilePath)
            McApplication.ThisApplication.Ribbon.AddToRecentDocuments(FilePath, True)

            ' Only the converted copy is closed; pImage belongs to the caller.
            If pInputImage IsNot pImage Then
                pInputImage.Close()
            End If
            pInputImage = Nothing
        Catch ex As Exception
            If pInputImage IsNot Nothing AndAlso pInputImage IsNot pImage Then
                pInputImage.Close()
            End If
            ' On any failure the message names the intended path, and the result still reports
            ' whether a conversion happened.
            McApplication.ThisApplication.ShowError(String.Format(My.Resources.sFailedToSave, FilePath), ex)
        End Try

        Return bAcquire
    End Function

    ''' <summary>
    ''' Adds the image to the data manager's target or selected node and then moves the database
    ''' dialog to that node. Under On Error Resume Next, a failing step does not stop the method, so
    ''' results are checked for Nothing rather than relying on exceptions.
    ''' </summary>
    Private Sub AcquireSaveToDB(ByVal pImage As McImage)
        'save to DB
        Dim DBMgr As Object
        Dim DataNodes As Object
        Dim sType As String
        Dim DataNode As Object
        Dim DataBase As Object
        Dim Strm As McStream
        Dim DBDataType As Object
        Dim dataNodeStorageMethod As mcDataNodeStorageMethods
        Dim sPath As String
        If Not m_App Is Nothing Then

            On Error Resume Next
            DBMgr = m_App.GetOperator("DataManager")
            If DBMgr Is Nothing Then
                m_App.ShowError(My.Resources.sDBDataMgrError, Err, , , Err.Number)
                Exit Sub
            End If

            ' With the target destination and no current target node, the user is warned and the
            ' first database's root becomes the target.
            If m_DBDestination = CaptDBDest.CaptDBDestTarget Then
                If (DBMgr.TargetDataNodes.Current.Node Is Nothing) Then
                    'target node is not selected. Give a message to user that image will be saved to root folder.
                    Dim dr As MsgBoxResult = MsgBox(My.Resources.sWarnTarget, MsgBoxStyle.OkOnly, My.Resources.sCapture)
                    DBMgr.TargetDataNodes.Current.Node = DBMgr.Databases(0).Root
                End If
                sType = "TargetDataNodes"
                DataNodes = DBMgr.TargetDataNodes

            ElseIf m_DBDestination = CaptDBDest.CaptDBDestSelection Then
                sType = "SelectedDataNodes"
                DataNodes = DBMgr.SelectedDataNodes
            End If

            ' DataNodes stays Nothing when the destination matches neither case or the property
            ' read failed.
            If DataNodes Is Nothing Then
                m_App.ShowError(My.Resources.sDBDataNodesError, Err, , , Err.Number)
                Exit Sub
            End If

            On Error Resume Next

            ' The image's existing Storage stream is reused when it has one; otherwise the engine
            ' creates one, and it is given the current format and compression.
            Strm = CallByName(pImage, "Storage", CallType.Get)
            On Error GoTo 0

            If Strm Is Nothing Then
                Strm = m_App.Engine.CreateOperator("McStream", pImage, "Storage")
            End If

            If Not Strm Is Nothing Then
                Strm.Format = m_FileFormat
                Strm.Compression = m_FileCompression
            End If


            DataNode = DataNodes.Current.Node
            DataBase = DataNode.Database
            DBDataType = DataBase.Types("McImage")

            If Not DBDataType Is Nothing Then
                dataNodeStorageMethod = mcDataNodeStorageMethods.mcdatnsm_NotSpecified
                ' When the image is also being saved to file, the database chooses the storage
                ' method; otherwise the configured database storage mode is used.
                If Not m_bAcquireFile Then
                    dataNodeStorageMethod = m_DBStorageMode
                End If
                DataNodes.AddObject(pImage, , dataNodeStorageMethod)
            End If

            ' The node path needs a trailing backslash before it is passed to the database
            ' dialog's SetCurrent.
            sPath = DataNodes.Current.Node.Path(True)
            If Right(sPath, 1) <> "\" Then
                sPath = sPath + "\"
            End If

            m_App.Dialogs("Database", 0).ActivePage.Control.SetCurrent(sPath, False)

            If Not DBDataType Is Nothing Then

                ' If this database stores the file data itself, the image is marked unmodified
                ' because its data is already kept there.
                dataNodeStorageMethod = DBMgr.GetStorageMethod(DataBase.Name, "McImage")

                Select Case dataNodeStorageMethod
                    Case mcDataNodeStorageMethods.mcdatnsm_StoreFileData
                        pImage.Modified = False
                End Select
            End If

            DataNodes = Nothing
            DBMgr = Nothing

            On Error GoTo 0
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the write-mode compression types for the format and image type
    ''' include the requested compression. An empty format means the current format and compression
    ''' fields are checked instead. The image type may be an McImageType or a number; Nothing or any
    ''' other object returns False.
    ''' </summary>
    Public Function ValidateFormat(ByVal vMcImageType As Object, ByVal sFormat As String, ByVal eCompression As mcscCompression) As Boolean
        Dim lFormatIndx As Long
        ' Check if anything is passed
        If (IsNothing(vMcImageType)) Then 'Image type not spec
            Exit Function
        End If

        If IsReference(vMcImageType) Then
            'Image Type as Object
            If vMcImageType IsNot Nothing AndAlso Not TypeOf vMcImageType Is McImageType Then
                'Not Entry point with Image Type.
                Exit Function
            End If
        Else
            'Image Type as Numeric
            If Not IsNumeric(vMcImageType) Then
                Exit Function
            End If
        End If
        Dim sFrmt As String
        Dim eComp As mcscCompression
        Dim lCompSet As Long
        Dim mcis As McStream
        sFrmt = sFormat
        eComp = eCompression
        If 0 = Len(sFormat) Then
            sFrmt = m_FileFormat
            eComp = m_FileCompression
        End If
        Dim vCompTypes, vstFormats As Object
        vstFormats = Nothing
        vCompTypes = Nothing
        lCompSet = 0
        mcis = New McStream

        If Not mcis Is Nothing Then
            ' The returned count bounds the scan of the compression-type array that the call fills
            ' in.
            lCompSet = mcis.GetCompressionTypes(sFrmt, mcfmFileMode.mcfmModeWrite, vMcImageType, vstFormats, vCompTypes)
            If Not IsNothing(vCompTypes) AndAlso Not IsNothing(vstFormats) Then
                For lFormatIndx = 0 To lCompSet - 1
                    If vCompTypes(lFormatIndx) = eComp Then
                        ValidateFormat = True
                        Exit For
                    End If
                Next lFormatIndx
            End If
        End If

    End Function


    ' RefreshCapturePanel
    '
    ' DESCRIPTION: 
    '   Refresh the controls inside capture control panel.
    ' ARGUMENTS:
    '   none
    ' RETURNS:
    '   bool
    Public Function RefreshCapturePanel() As Boolean Implements IMcAddInCaptureControls.RefreshCapturePanel

        Dim index As Integer


        Dim CaptDeviceInfo As New CaptureDeviceInfo
        Dim myCaptDevice As McCaptDevice = Nothing

        RefreshCapturePanel = True


        ' With -1 as the device argument, it returns False when no device is resolved.
        If Not GetCaptDevice(-1, index, CaptDeviceInfo, myCaptDevice) Then
            Return False
        End If
        Try
            ' Preview drawing is suspended while the panel control repaints and resumed
            ' afterwards. Lookup errors in both steps are swallowed so the refresh still runs.
            FindCaptDevice(m_DeviceInfoList(index)).SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwSuspendCmdDraw
        Catch ex As Exception

        End Try


        Dim dev As Control = m_mcPanels.Control(ControlName(CaptDeviceInfo))
        If (dev IsNot Nothing) Then
            dev.Refresh()
        End If
        Try
            FindCaptDevice(m_DeviceInfoList(index)).SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwSuspendCmdResume
        Catch ex As Exception

        End Try

    End Function

    ' TurnPreviewOffOn
    '
    ' DESCRIPTION: 
    '   Turns camera preview on or off
    ' ARGUMENTS:
    '   McCapture device, whether to turn the preview on
    ' RETURNS:
    '   bool: was preview on before the call

    Public Function TurnPreviewOffOn(ByVal CaptDevice As McCaptDevice, Optional ByVal bTurnOn As Boolean = False) As Boolean Implements IMcAddInCaptureControls.TurnPreviewOffOn
        Dim resetTime As Long

        ' Returns the preview state from before the call, so a caller can restore it later. For
        ' example, turning preview off while it is on returns True, and the caller can pass True
        ' back afterwards.
        If Not bTurnOn Then
            If (CaptDevice.IsPreviewOn) Then
                ' The FPS timer is stopped before preview is stopped, and on the way back on it is
                ' started only after the wait.
                If m_FPSTimer IsNot Nothing Then
                    m_FPSTimer.Stop()
                End If
                PreviewInWindow(CaptDevice, False, "")
                ' 5 seconds is 50,000,000 ticks. The loop pumps window messages until the device
                ' reports the new state or the deadline passes, so a device that never responds
                ' does not hang the call.
                resetTime = Now.Ticks + TimeSpan.TicksPerSecond * 5
                While (CaptDevice.IsPreviewOn) AndAlso (resetTime > Now.Ticks)
                    'Please Note:  We are flushing events 
                    'instead of using sub Main to create an application.
                    Application.DoEvents()
                    'rest a little.
                    Thread.Sleep(0)
                End While
                Return True
            Else
                Return False
            End If
        Else
            If (Not CaptDevice.IsPreviewOn) Then
                PreviewInWindow(CaptDevice, True, "")
                resetTime = Now.Ticks + TimeSpan.TicksPerSecond * 5
                While (Not CaptDevice.IsPreviewOn) AndAlso (resetTime > Now.Ticks)
                    'Please Note:  We are flushing events 
                    'instead of using sub Main to create an application.
                    Application.DoEvents()
                    'rest a little.
                    Thread.Sleep(0)
                End While
                ' After preview reports on, an extra 200 ms pause comes before the frame timer
                ' restarts.
                Thread.Sleep(200)
                If m_FPSTimer IsNot Nothing Then
                    m_FPSTimer.Start()
                End If
                Return False
            Else
                Return True
            End If

        End If

    End Function


    ''' <summary>
    ''' Returns the number of captured frames in the device buffer. If the estimated memory for
    ''' those frames exceeds total virtual memory, it returns how many would fit instead. It returns
    ''' 0 when the device is missing or the buffer is empty.
    ''' </summary>
    Public Function FastFramesCount(Optional ByVal CaptDevice As Object = -1) As Integer Implements IMcAddInCaptureControls.FastFramesCount

        Dim CaptDeviceInfo As New CaptureDeviceInfo
        Dim DevIndex As Integer
        Dim myCaptDevice As McCaptDevice = Nothing

        Dim numFramesInBuffer As Integer
        Dim bitsPerPixel As Integer
        Dim bitsPerPixel_Interpretation As Integer
        Dim interpretation As mcInterpretation
        Dim binning() As Integer
        Dim newWidth, newHeight As Integer
        Dim bind As Integer

        Dim mceBlock, mcsBlock, os, totalBlock As Long

        If Not GetCaptDevice(CaptDevice, DevIndex, CaptDeviceInfo, myCaptDevice) Then
            FastFramesCount = 0
            Exit Function
        End If

        numFramesInBuffer = FindCaptDevice(m_DeviceInfoList(DevIndex)).NumAvailFrames(mcCaptFrameType.mcCaptFrameTypeCaptured)

        If numFramesInBuffer <= 0 Then
            FastFramesCount = 0 'default
            Exit Function
        End If

        bitsPerPixel = FindCaptDevice(m_DeviceInfoList(DevIndex)).Attributes(mcCaptAttrIDs.mcCaptAttrBitsPerPixel).Value
        interpretation = FindCaptDevice(m_DeviceInfoList(DevIndex)).Attributes(mcCaptAttrIDs.mcCaptAttrFrameInterpretation).Value

        ' RGB8 and RGB555 frames count three times the per-pixel size in the captured-buffer
        ' estimate; every other interpretation counts once.
        bitsPerPixel_Interpretation = IIf(interpretation = mcInterpretation.mcInterpretationRGB8 OrElse interpretation = mcInterpretation.mcInterpretationRGB555, 3, 1)

        ReDim binning(1)
        ' Binning comes from the capture value, not the preview one. A False result resets it to
        ' 1x1.
        If (GetBinningValue(CaptDevice, binning, False) = False) Then
            binning(0) = 1
            binning(1) = 1
        End If

        If FindCaptDevice(m_DeviceInfoList(DevIndex)).Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrRegionOfInterestWindow) = mcCaptRes.mcCaptRes_OK Then

            Dim roi() As Integer
            roi = FindCaptDevice(m_DeviceInfoList(DevIndex)).Attributes(mcCaptAttrIDs.mcCaptAttrRegionOfInterestWindow).Value


            ' ROI corners are inclusive and divided by binning. A ROI of (0,0,1023,767) with 2x2
            ' binning gives 512x384.
            newWidth = (roi(2) - roi(0) + 1.0) / binning(0)
            newHeight = (roi(3) - roi(1) + 1.0) / binning(1)
        Else

            newWidth = FindCaptDevice(m_DeviceInfoList(DevIndex)).Attributes(mcCaptAttrIDs.mcCaptAttrWidth).Value
            newHeight = FindCaptDevice(m_DeviceInfoList(DevIndex)).Attributes(mcCaptAttrIDs.mcCaptAttrHeight).Value
        End If


        ' bind is the converted frame size in bytes. bitsPerPixel is reused as the captured frame
        ' size, including the colour factor. At 16 bits, mono, 512x384, both are 393,216.
        bind = bitsPerPixel / 8.0 * newWidth * newHeight
        bitsPerPixel = bitsPerPixel / 8.0 * bitsPerPixel_Interpretation * newWidth * newHeight

        'get size of captured buffer
        mceBlock = CLng(bitsPerPixel) * numFramesInBuffer

        'get the size of the converted buffer
        mcsBlock = CLng(bind) * numFramesInBuffer

        'fixed overhead
        os = 768L * 1024L * 1024L

        ' Estimate: the captured buffer counts twice, plus the converted buffer, plus a fixed 768
        ' MiB.
        totalBlock = mceBlock * 2 + mcsBlock + os

        If totalBlock > My.Computer.Info.TotalVirtualMemory Then
            ' The frame count is capped at (virtual memory − 768 MiB) / (2 × captured frame +
            ' converted frame). With 4 GiB and the frames above, that is 3,489,660,928 / 1,179,648
            ' ≈ 2958.2, which rounds to 2958.
            numFramesInBuffer = Convert.ToInt32((My.Computer.Info.TotalVirtualMemory - os) / (bitsPerPixel * 2 + bind))
            ' If virtual memory is below the fixed overhead, the result is negative and is clamped
            ' to 0.
            If numFramesInBuffer < 0 Then
                numFramesInBuffer = 0
            End If
        End If

        Return numFramesInBuffer

    End Function

#End Region

    ' panel collection

End Class
