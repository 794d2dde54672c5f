' Captures a bracketed series of camera exposures and merges them into one HDR image. OnExecuted
' gets the Acquire, Preview, ControlPanel, Settings and HDR command instances by name. It finds a
' starting exposure, either by running auto exposure or by prompting the user with balloons while
' live preview runs. It then works out the image count and first exposure and acquires one frame
' per step, changing the exposure by ExpTimeFactor each time. OnCaptureAcquiring and the progress
' dialog's Cancel handler set the shared flag fields that the capture loop polls. Each cancel path
' and the finished path restore the preview state and the exposure saved at the start.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Display.Viewer
Imports DevComponents.DotNetBar
Imports System.Drawing
Imports System.Windows.Forms

Public Class HDRCapture
  Inherits OneOutputCommand(Of McImage)

#Region "Member Variables"
  ''' <summary>
  ''' Has no DefaultValue and is not set in the constructor, so it starts at the enum member whose
  ''' value is zero; it decides which exposure the user sets and how the bracket is derived.
  ''' </summary>
  Private _SetExpMethod As HDRCaptureSetExpMethod
  ''' <summary>
  ''' Used by Low, High, Middle and Automatic; Middle and Automatic round an odd count up to even,
  ''' and LowHighExposure ignores it and derives the count.
  ''' </summary>
  Private _NumImages As Integer
  ''' <summary>
  ''' The prompts, control panel and preview run only when this is True, unless Automatic is chosen
  ''' and exposure is supported.
  ''' </summary>
  Private _UseLivePreview As Boolean
  ''' <summary>
  ''' Ratio between neighbouring exposures: each frame multiplies by it, or divides for
  ''' HighExposure.
  ''' </summary>
  Private _ExpTimeFactor As Double

  ''' <summary>
  ''' These five values are copied onto the HDR command just before it runs; this class does not
  ''' check them.
  ''' </summary>
  Private _HDRMethod As mceHDRMethod
  Private _HDRKeyValue As Double
  Private _HDRFilterSize As Integer
  Private _HDRStrength As Double
  Private _HDRSaturation As Double

  ''' <summary>
  ''' Read by the StatusChanged handler to decide whether the finished output is shown.
  ''' </summary>
  Private _Visible As Boolean

  ''' <summary>
  ''' Set by the progress dialog's Cancel handler and checked after each frame.
  ''' </summary>
  Private _bHDRCaptureProgressDlgClosed As Boolean = False
  Private _HDRCaptureProgressDlgCanceled As Boolean = False
  ''' <summary>
  ''' Set by OnCaptureAcquiring; OnExecuted waits on it for each frame and resets it before the next
  ''' one.
  ''' </summary>
  Private _bCaptureComplete As Boolean = False
  ''' <summary>
  ''' Set only on a CaptureCancelled event, and always together with _bCaptureComplete.
  ''' </summary>
  Private _bCaptureCancelled As Boolean = False


#End Region

#Region "Constructors"
  ''' <summary>
  ''' Chains to the overload below with no parent command.
  ''' </summary>
  Public Sub New()
    Me.New(Nothing)
  End Sub

  Public Sub New(ByVal parent As McCommand)
    MyBase.New(parent)
    ' The parameters start at the values their DefaultValue attributes name.
    Visible = True
    NumImages = 4
    UseLivePreview = True
    ExpTimeFactor = 2.0
    HDRMethod = mceHDRMethod.mceHDRLocal
    HDRKeyValue = 1.0
    HDRFilterSize = 9
    HDRStrength = 10.0
    HDRSaturation = 1.0
  End Sub

#End Region

#Region "Properties"
  <CommandParameter()> _
  Public Property SetExpMethod() As HDRCaptureSetExpMethod
    Get
      Return _SetExpMethod
    End Get
    Set(ByVal value As HDRCaptureSetExpMethod)
      _SetExpMethod = value
    End Set
  End Property

  <CommandParameter(), System.ComponentModel.DefaultValue(4)> _
  Public Property NumImages() As Integer
    Get
      Return _NumImages
    End Get
    Set(ByVal value As Integer)
      _NumImages = value
    End Set
  End Property
  <CommandParameter(), System.ComponentModel.DefaultValue(True)> _
  Public Property UseLivePreview() As Boolean
    Get
      Return _UseLivePreview
    End Get
    Set(ByVal value As Boolean)
      _UseLivePreview = value
    End Set
  End Property
  <CommandParameter(), System.ComponentModel.DefaultValue(2.0)> _
  Public Property ExpTimeFactor() As Double
    Get
      Return _ExpTimeFactor
    End Get
    Set(ByVal value As Double)
      _ExpTimeFactor = value
    End Set
  End Property


  <CommandParameter(), System.ComponentModel.DefaultValue(mceHDRMethod.mceHDRLocal)> _
  Public Property HDRMethod() As mceHDRMethod
    Get
      Return _HDRMethod
    End Get
    Set(ByVal value As mceHDRMethod)
      _HDRMethod = value
    End Set
  End Property
  <CommandParameter(), System.ComponentModel.DefaultValue(1.0)> _
  Public Property HDRKeyValue() As Double
    Get
      Return _HDRKeyValue
    End Get
    Set(ByVal value As Double)
      _HDRKeyValue = value
    End Set
  End Property
  <CommandParameter(), System.ComponentModel.DefaultValue(9.0)> _
  Public Property HDRFilterSize() As Integer
    Get
      Return _HDRFilterSize
    End Get
    Set(ByVal value As Integer)
      _HDRFilterSize = value
    End Set
  End Property
  <CommandParameter(), System.ComponentModel.DefaultValue(10.0)> _
  Public Property HDRStrength() As Double
    Get
      Return _HDRStrength
    End Get
    Set(ByVal value As Double)
      _HDRStrength = value
    End Set
  End Property
  <CommandParameter(), System.ComponentModel.DefaultValue(1.0)> _
  Public Property HDRSaturation() As Double
    Get
      Return _HDRSaturation

    End Get
    Set(ByVal value As Double)
      _HDRSaturation = value

    End Set
  End Property

  <System.ComponentModel.DefaultValue(True), CommandParameter()> _
  Public Property Visible() As Boolean
    Get
      Return _Visible
    End Get
    Set(ByVal value As Boolean)
      _Visible = value
    End Set
  End Property

#End Region

#Region "Methods"
  ''' <summary>
  ''' Produces Output by merging the acquired frames through the HDR command, after saving the
  ''' camera exposure so that it can be put back on exit.
  ''' </summary>
  Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)


    Dim iAcqI As Acquire
    Dim iLivePvwI As Preview
    Dim iCtlPanelI As ControlPanel
    Dim iSettingsI As Settings

    Dim dblAcquiredExp As Double
    Dim lstAcquiredInputs As ArrayList = New ArrayList()
    Dim strImageName As String
    Dim mcHDRProgressDlg As frmHDRCaptureProgress = Nothing

    Dim FmtdImageName As FormattedImageName

    Dim mcPvwImage As McImage = Nothing
    Dim dblHDRLowExposure As Double = 0
    Dim dblHDRHighExposure As Double = 0
    Dim dblHDRPvwExposure As Double = 0
    Dim nNumImages As Integer = 0
    Dim bPreviewOn As Boolean = False
    Dim liveWin As McWindow = Nothing
    Dim MyCaptExpEditCtl As System.Windows.Forms.Control = Nothing

    Dim StatusCtls As System.Windows.Forms.Control() = Nothing
    Dim controlsPanel As System.Windows.Forms.Control

    Dim IsExpSupported As Boolean
    Dim iHDRCmd As HDRCommand

    Dim dblInitialExposure As Double = 0
    Dim dblFirstOutputExp As Double = 0

    Dim iStackedImageCount As Integer = 5

    ' A missing instance ends the command quietly, before any camera state has changed.
    iAcqI = CType(McApplication.ThisApplication.Commands("Capture.Acquire").Instantiate, Acquire)
    iLivePvwI = CType(McApplication.ThisApplication.Commands("Capture.Preview").Instantiate, Preview)
    iCtlPanelI = CType(McApplication.ThisApplication.Commands("Capture.ControlPanel").Instantiate, ControlPanel)
    iSettingsI = CType(McApplication.ThisApplication.Commands("Capture.Settings").Instantiate, Settings)
    iHDRCmd = CType(McApplication.ThisApplication.Commands("Process.HDR").Instantiate, HDRCommand)

    If iAcqI Is Nothing Then
      Exit Sub
    End If

    If iLivePvwI Is Nothing Then
      Exit Sub
    End If

    If iCtlPanelI Is Nothing Then
      Exit Sub
    End If

    If iSettingsI Is Nothing Then
      Exit Sub
    End If

    If iHDRCmd Is Nothing Then
      Exit Sub
    End If

    'Save the initial exposure time
    dblInitialExposure = iAcqI.Exposure


    If iAcqI IsNot Nothing Then
      If iLivePvwI Is Nothing Then
        Exit Sub
      End If
      If iHDRCmd Is Nothing Then
        Exit Sub
      End If

      ' 88 is mcCaptAttrExposureTime
      IsExpSupported = Common.IsSupported(-1, QuavoFen.IQL.Capture.mcCaptAttrIDs.mcCaptAttrExp)

      ' When Automatic is chosen but exposure is not supported, control falls to the prompt branch
      ' if live preview is on.
      If (_SetExpMethod = HDRCaptureSetExpMethod.Automatic) AndAlso (IsExpSupported = True) Then
        '*********************************************************************
        ' if Automatic was picked, run an auto expose & settings are not set... 
        Dim iAutoExpCmd As AutoExposure
        iAutoExpCmd = CType(McApplication.ThisApplication.Commands("Capture.AutoExposure").Instantiate, AutoExposure)
        iAutoExpCmd.CaptureDevice = Common.FrameGrabberGUIDList(Common.Frame_Grabber.FORMATCONVERTER_RGB)
        ' The exposure chosen by auto exposure is read back through the Acquire instance and
        ' becomes the centre of the bracket.
        iAutoExpCmd.Execute()

        dblHDRPvwExposure = iAcqI.Exposure

        '*********************************************************************
      ElseIf (_UseLivePreview = True) Then
        ' Show the control panel 
        iCtlPanelI.CaptureDevice = Common.FrameGrabberGUIDList(Common.Frame_Grabber.FORMATCONVERTER_RGB)
        iCtlPanelI.Show = True
        iCtlPanelI.Execute()
        ' Turn on the preview
        If iLivePvwI.PreviewOn Then bPreviewOn = True
        ' bPreviewOn, recorded just above before preview is forced on, tells
        ' HandleLivePreviewDisposition whether to leave preview running or close it.
        iLivePvwI.CaptureDevice = Common.FrameGrabberGUIDList(Common.Frame_Grabber.FORMATCONVERTER_RGB)
        iLivePvwI.PreviewOn = True
        iLivePvwI.Execute()

        Dim waitForm As HDRCaptureBalloon
        waitForm = New HDRCaptureBalloon
        waitForm.CaptionText = My.Resources.sHDRCapture

        ' LowHighExposure asks for the low exposure first; a second balloon further down asks for
        ' the high one.
        Select Case Me._SetExpMethod

          Case HDRCaptureSetExpMethod.LowExposure, HDRCaptureSetExpMethod.LowHighExposure
            waitForm.lblPrompt.Text = My.Resources.sSetLowExpPrompt
          Case HDRCaptureSetExpMethod.HighExposure
            waitForm.lblPrompt.Text = My.Resources.sSetHighExpPrompt
          Case HDRCaptureSetExpMethod.MiddleExposure
            waitForm.lblPrompt.Text = My.Resources.sSetMidExpPrompt
          Case HDRCaptureSetExpMethod.Automatic
            waitForm.lblPrompt.Text = My.Resources.sSetAutomaticPrompt
            waitForm.lblPrompt.Height = 60
        End Select

        'Get the active window 
        liveWin = CType(McApplication.ThisApplication.ActiveWindow, McWindow)
        ' Finds the first panel key containing "CapturePanel", then searches it recursively for
        ' the exposure-time control; if found, the balloon points at it, otherwise at the active
        ' window.
        Dim ctrlNames As String() = McApplication.ThisApplication.Panels.Keys
        Dim str As String = Nothing
        For Each item As String In ctrlNames
          ' get the exposure time edit control and check if it's protected
          If item.Contains("CapturePanel") Then
            str = item
            Exit For
          End If
        Next

        If str IsNot Nothing AndAlso str.Contains("CapturePanel") Then
          controlsPanel = McApplication.ThisApplication.Panels.Control(str)
          If controlsPanel IsNot Nothing Then
            StatusCtls = controlsPanel.Controls.Find("ctlCaptExposureTime", True)
            If (StatusCtls.Length > 0) Then
              MyCaptExpEditCtl = StatusCtls(0)
            End If
          End If
        End If

        If MyCaptExpEditCtl IsNot Nothing Then
          ControlPrompt(waitForm, MyCaptExpEditCtl)
        Else
          WorkspacePrompt(waitForm, liveWin)
        End If

        'ControlPrompt ' Show the Prompt Balloon.
        Try
          ' DialogResult stays None until the balloon is answered; polling every 10 ms while
          ' pumping messages keeps the balloon and preview working. An exception ends the loop and
          ' is logged, and the result is then checked as usual.
          While (waitForm.DialogResult = System.Windows.Forms.DialogResult.None)
            Threading.Thread.Sleep(10)
            Windows.Forms.Application.DoEvents()
          End While
        Catch ex As Exception
          My.Application.Log.WriteException(ex)
        End Try

        'Exed out of HDR Acquire
        If waitForm.DialogResult <> Windows.Forms.DialogResult.OK Then
          'Close the Wait prompt
          waitForm.Close()
          'Handle Live preview 
          Call Me.HandleLivePreviewDisposition(bPreviewOn, liveWin, iLivePvwI)
          ' Restore the exposure time on the camera
          iSettingsI.Exposure = dblInitialExposure
          iSettingsI.Execute()
          Exit Sub
        Else
          ' On OK, the exposure the user left on the preview becomes the low, high or middle value
          ' for the chosen method.
          Select Case Me._SetExpMethod
            Case HDRCaptureSetExpMethod.LowHighExposure, HDRCaptureSetExpMethod.LowExposure
              dblHDRLowExposure = iLivePvwI.Exposure
            Case HDRCaptureSetExpMethod.HighExposure
              dblHDRHighExposure = iLivePvwI.Exposure
            Case HDRCaptureSetExpMethod.Automatic, HDRCaptureSetExpMethod.MiddleExposure
              dblHDRPvwExposure = iLivePvwI.Exposure
          End Select
        End If

        ' A second prompt for the high exposure, with the same cancel handling as the first.
        If Me._SetExpMethod = HDRCaptureSetExpMethod.LowHighExposure Then

          waitForm = New HDRCaptureBalloon
          waitForm.CaptionText = My.Resources.sHDRCapture
          waitForm.lblPrompt.Text = My.Resources.sSetHighExpPrompt
          'ControlPrompt ' Show the Prompt Balloon.
          If MyCaptExpEditCtl IsNot Nothing Then
            ControlPrompt(waitForm, MyCaptExpEditCtl)
          Else
            WorkspacePrompt(waitForm, liveWin)
          End If
          Try
            While (waitForm.DialogResult = System.Windows.Forms.DialogResult.None)
              Threading.Thread.Sleep(10)
              Windows.Forms.Application.DoEvents()
            End While
          Catch ex As Exception
            My.Application.Log.WriteException(ex)
          End Try

          'Exed out of HDR Acquire
          If waitForm.DialogResult <> Windows.Forms.DialogResult.OK Then
            'Close the Wait prompt
            waitForm.Close()
            'Handle Live preview 
            Call Me.HandleLivePreviewDisposition(bPreviewOn, liveWin, iLivePvwI)
            ' Restore the exposure time on the camera
            iSettingsI.Exposure = dblInitialExposure
            iSettingsI.Execute()
            Exit Sub
          End If

          dblHDRHighExposure = iLivePvwI.Exposure



        End If
      End If

      Select Case Me._SetExpMethod
        Case HDRCaptureSetExpMethod.LowHighExposure
          ' The bracket starts at the lower of the two, whichever order they were confirmed in.
          dblFirstOutputExp = System.Math.Min(dblHDRLowExposure, dblHDRHighExposure)
          ' The implicit conversion rounds to the nearest integer. For example, low 10 ms, high
          ' 160 ms and factor 2 give log(16)/log(2) = 4 images: 10, 20, 40 and 80 ms. The high
          ' exposure itself is not captured; two exposures less than a factor apart give one image.
          nNumImages = System.Math.Max(1, System.Math.Abs(System.Math.Log(dblHDRHighExposure / dblHDRLowExposure) / System.Math.Log(Me.ExpTimeFactor)))
        ' The series rises from the low exposure: low 10 ms, factor 2 and 3 images give 10, 20 and
        ' 40 ms.
        Case HDRCaptureSetExpMethod.LowExposure
          dblFirstOutputExp = dblHDRLowExposure
          nNumImages = Me._NumImages

        ' The loop divides for this method, so the series falls: high 80 ms, factor 2 and 4 images
        ' give 80, 40, 20 and 10 ms.
        Case HDRCaptureSetExpMethod.HighExposure
          nNumImages = Me._NumImages
          dblFirstOutputExp = dblHDRHighExposure

        ' For example, preview 40 ms, factor 2 and 4 images give low 40/2^2 = 10 and high 160; the
        ' frames are 10, 20, 40 and 80 ms, so the preview exposure is frame n/2+1 and the high
        ' value itself is not captured.
        Case HDRCaptureSetExpMethod.MiddleExposure
          dblHDRPvwExposure = iLivePvwI.Exposure
          nNumImages = Me._NumImages
          ' The And with 1 is nonzero for odd counts, so 5 becomes 6 and the bracket splits evenly
          ' around the centre exposure.
          If nNumImages And &H1 Then nNumImages = nNumImages + 1
          dblHDRHighExposure = dblHDRPvwExposure * (System.Math.Pow(Me.ExpTimeFactor, nNumImages / 2.0))
          dblHDRLowExposure = dblHDRPvwExposure / (System.Math.Pow(Me.ExpTimeFactor, nNumImages / 2.0))

          dblFirstOutputExp = dblHDRLowExposure
        ' When exposure is supported, the centre comes from the Acquire instance; otherwise it
        ' keeps the value the prompt branch read from the preview.
        Case HDRCaptureSetExpMethod.Automatic
          If IsExpSupported Then
            dblHDRPvwExposure = iAcqI.Exposure
          End If

          nNumImages = Me._NumImages
          If nNumImages And &H1 Then nNumImages = nNumImages + 1
          dblHDRHighExposure = dblHDRPvwExposure * (System.Math.Pow(Me.ExpTimeFactor, nNumImages / 2.0))
          dblHDRLowExposure = dblHDRPvwExposure / (System.Math.Pow(Me.ExpTimeFactor, nNumImages / 2.0))

          dblFirstOutputExp = dblHDRLowExposure
      End Select

      ' Preview is turned off before acquiring; HandleLivePreviewDisposition decides afterwards
      ' whether it comes back.
      iLivePvwI.CaptureDevice = Common.FrameGrabberGUIDList(Common.Frame_Grabber.FORMATCONVERTER_RGB)
      iLivePvwI.PreviewOn = False
      iLivePvwI.Execute()

      ' Put up a progress bar
      _bHDRCaptureProgressDlgClosed = False
      _HDRCaptureProgressDlgCanceled = False
      mcHDRProgressDlg = New frmHDRCaptureProgress()
      mcHDRProgressDlg.prgbarHDRCapture.Minimum = 0
      mcHDRProgressDlg.prgbarHDRCapture.Maximum = nNumImages - 1
      mcHDRProgressDlg.prgbarHDRCapture.Value = 0
      mcHDRProgressDlg.lblHDRCaptureProg.Text = String.Format(My.Resources.sHDRProgressFormat, 1, nNumImages)
      mcHDRProgressDlg.Show()
      AddHandler mcHDRProgressDlg.btnCancel.Click, AddressOf HDRCaptureProgressButton_Click
      AddHandler Common.CaptureAcquiring, AddressOf OnCaptureAcquiring
      Windows.Forms.Application.DoEvents()


      'Setup the Capture Settings
      For iCount As Integer = 0 To nNumImages - 1
        Dim imgAcquired As McImage = Nothing
        ' Resetting per frame keeps the previous frame's completion from ending the next wait at
        ' once.
        _bCaptureComplete = False
        _bCaptureCancelled = False

        mcHDRProgressDlg.lblHDRCaptureProg.Text = String.Format(My.Resources.sHDRProgressFormat, iCount + 1, nNumImages)
        mcHDRProgressDlg.prgbarHDRCapture.Value = iCount

        With iAcqI
          'Figure out the next exposure time.
          If dblAcquiredExp = 0 Then
            dblAcquiredExp = dblFirstOutputExp
          Else
            If Me._SetExpMethod = HDRCaptureSetExpMethod.HighExposure Then
              dblAcquiredExp = dblAcquiredExp / Me._ExpTimeFactor
            Else
              dblAcquiredExp = dblAcquiredExp * Me._ExpTimeFactor
            End If

          End If

          'Set Exposure 
          .Exposure = dblAcquiredExp
          .Visible = False
          .Execute()
        End With

        'Wait 
        Do Until _bCaptureComplete
          Windows.Forms.Application.DoEvents()
          System.Threading.Thread.Sleep(0)
        Loop

        ' The output is read before the cancel check. A cancelled frame, or a Cancel on the
        ' progress dialog, discards the whole sequence.
        imgAcquired = iAcqI.Output.Value
        'Check for user cancel of capture
        If _bCaptureCancelled OrElse _bHDRCaptureProgressDlgClosed Then
          RemoveHandler Common.CaptureAcquiring, AddressOf OnCaptureAcquiring
          RemoveHandler mcHDRProgressDlg.btnCancel.Click, AddressOf HDRCaptureProgressButton_Click
          mcHDRProgressDlg.Close()
          Call Me.HandleLivePreviewDisposition(bPreviewOn, liveWin, iLivePvwI)
          ' Restore the exposure time on the camera
          iSettingsI.Exposure = dblInitialExposure
          iSettingsI.Execute()
          Exit Sub
        End If
        ' Frames are kept in capture order, which falls for HighExposure and rises for the other
        ' methods.
        lstAcquiredInputs.Add(imgAcquired)

      Next

      mcHDRProgressDlg.prgbarHDRCapture.Value = mcHDRProgressDlg.prgbarHDRCapture.Maximum
      mcHDRProgressDlg.lblHDRCaptureProg.Text = String.Format(My.Resources.sHDRProgressFormat, nNumImages, nNumImages)

      ' The handlers are detached before merging, so later captures elsewhere cannot change these
      ' flags.
      RemoveHandler Common.CaptureAcquiring, AddressOf OnCaptureAcquiring
      RemoveHandler mcHDRProgressDlg.btnCancel.Click, AddressOf HDRCaptureProgressButton_Click
      mcHDRProgressDlg.Close()

      'begin the last stage of this capture sequence 
      '  Execute the HDR Command 
      With iHDRCmd
        ' The HDR input is the ArrayList of frames in capture order.
        .Method = _HDRMethod
        .KeyValue = _HDRKeyValue
        .FilterSize = _HDRFilterSize
        .Strength = _HDRStrength
        .Saturation = _HDRSaturation
        .Input.Value = lstAcquiredInputs
        .Execute()
        mcPvwImage = .Output.Value
      End With

      ' The Ward result has its lookup table reset and realized before it is named and output.
      If iHDRCmd.Method = mceHDRMethod.mceHDRWard Then
        mcPvwImage.LookupTable.Reset()
        mcPvwImage.LookupTable.Realize()
      End If

      'Apply the formatted name to the final image 
      FmtdImageName = New FormattedImageName
      With FmtdImageName
        .FileFormat = True
        .Run()
      End With
      strImageName = FmtdImageName.Output.Value
      If strImageName.StartsWith("Acquire") Then
        strImageName = "HDR Acquire" + strImageName.Substring(7)
      End If
      mcPvwImage.DisplayName = strImageName
      ' The StatusChanged handler below shows this image once the status becomes Completed.
      Output.Value = mcPvwImage

      Call Me.HandleLivePreviewDisposition(bPreviewOn, liveWin, iLivePvwI)
      ' Restore the exposure time on the camera
      iSettingsI.Exposure = dblInitialExposure
      iSettingsI.Execute()

      MyBase.OnExecuted(commandSource, e)
    End If


  End Sub

  ''' <summary>
  ''' Makes the output visible on completion only when Visible is True and an output exists.
  ''' </summary>
  Private Sub OperationsApplyCommand_StatusChanged(ByVal sender As QuavoFen.IQL.Application.McCommand, ByVal e As EventArgs) Handles MyBase.StatusChanged
    If Status = McCommand.TaskStatus.Completed Then
      If (Output.Value IsNot Nothing) AndAlso (Me.Visible) Then
        Output.Value.Visible = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Only sets a flag; the acquisition in progress finishes, and the loop then throws away the
  ''' whole sequence.
  ''' </summary>
  Private Sub HDRCaptureProgressButton_Click(ByVal sender As Object, ByVal e As EventArgs)
    _bHDRCaptureProgressDlgClosed = True
  End Sub

  ''' <summary>
  ''' Turns capture events into the flags polled by OnExecuted; any other event is ignored.
  ''' </summary>
  Private Sub OnCaptureAcquiring(ByVal CaptureEvent As Capture.CaptureEvents)
    Select Case CaptureEvent
      Case Capture.CaptureEvents.CaptureDone
        _bCaptureComplete = True
      Case Capture.CaptureEvents.CaptureCancelled
        _bCaptureComplete = True
        _bCaptureCancelled = True
    End Select
  End Sub

  ''' <summary>
  ''' Turns preview back on if it was on before HDR capture; otherwise turns it off if running and
  ''' closes the window that was active at prompt time. liveWin is Nothing when no prompt ran, so
  ''' then no window is closed.
  ''' </summary>
  Private Sub HandleLivePreviewDisposition(ByVal bWasPvwOn As Boolean, _
                                           ByVal LivePreviewWin As McWindow, _
                                           ByVal CaptPreviewCmd As Preview)
    If CaptPreviewCmd Is Nothing Then Exit Sub
    If bWasPvwOn Then
      ' Turn the preview back on... 
      CaptPreviewCmd.CaptureDevice = Common.FrameGrabberGUIDList(Common.Frame_Grabber.FORMATCONVERTER_RGB)
      CaptPreviewCmd.PreviewOn = True
      CaptPreviewCmd.Execute()
    Else
      ' close the Preview... 
      If CaptPreviewCmd.PreviewOn Then
        CaptPreviewCmd.CaptureDevice = Common.FrameGrabberGUIDList(Common.Frame_Grabber.FORMATCONVERTER_RGB)
        CaptPreviewCmd.PreviewOn = False
        CaptPreviewCmd.Execute()
      End If
      'any temp viewer should be closed
      If LivePreviewWin IsNot Nothing Then
        LivePreviewWin.ImageView.ImageToDisplay.Modified = True
        LivePreviewWin.Close()
      End If
    End If
  End Sub

  ' Prompt the User
  Private Function WorkspacePrompt(ByVal BalPrompt As DevComponents.DotNetBar.Balloon, _
                          ByVal Window As McWindow) As Boolean
    ' Works out a screen point for the balloon. In MDI mode it uses the window's display
    ' rectangle, or its bounds when it has no parent, with the size zeroed so only the location
    ' counts. Returns False and shows nothing when Window is Nothing.
    Dim rc As Rectangle
    If Window IsNot Nothing Then
      If QuavoFen.IQL.Application.McApplication.ThisApplication.MDISupport Then
        If (CType(Window, Control).Parent IsNot Nothing) Then
          rc = CType(Window, Control).RectangleToScreen(CType(Window, RibbonForm).DisplayRectangle)

        Else
          rc = Window.Bounds
        End If
        rc.Size = New Size(0, 0)
      Else
        ' In docked mode the window's index among its dock bar items picks the matching tab; with
        ' no tabs the balloon goes to the tab strip's own location, and with no tab strip to the
        ' bar's.
        Dim Panel As PanelDockContainer = TryCast(CType(Window, Control).Parent, PanelDockContainer)
        Dim Dicitem As DockContainerItem = Panel.DockContainerItem
        Dim dockBar As Bar = TryCast(Dicitem.ContainerControl, Bar)
        Dim idx As Integer = dockBar.Items.IndexOf(Dicitem)
        Dim tabStripCtl As TabStrip = dockBar.DockTabControl
        If tabStripCtl IsNot Nothing Then
          If tabStripCtl.Tabs IsNot Nothing AndAlso tabStripCtl.Tabs.Count > 0 Then
            Dim tab As TabItem = tabStripCtl.Tabs(idx)
            rc = tabStripCtl.RectangleToScreen(tab.DisplayRectangle)
          Else
            rc = tabStripCtl.RectangleToScreen(tabStripCtl.Bounds)
            rc.Size = New Size(0, 0)
          End If
        Else
          rc = dockBar.RectangleToScreen(dockBar.Bounds)
        End If
      End If
      BalPrompt.Location = rc.Location
      BalPrompt.Show(CType(Window, Control))
      Return True
    End If
    Return False
  End Function
  ''' <summary>
  ''' Places the balloon at the panel's top-left corner when the key resolves to a control, and
  ''' returns False otherwise.
  ''' </summary>
  Private Function PanelPrompt(ByVal BalPrompt As DevComponents.DotNetBar.Balloon, _
                               ByVal PanelKey As String) As Boolean
    Dim rc As Rectangle
    Dim app As McApplication = McApplication.ThisApplication
    If Not String.IsNullOrEmpty(PanelKey) AndAlso _
        app.Panels.Control(PanelKey) IsNot Nothing Then
      Dim ctrl As Control = app.Panels.Control(PanelKey)
      rc = ctrl.RectangleToScreen(ctrl.DisplayRectangle)
      BalPrompt.Location = rc.Location
      BalPrompt.Show(McApplication.ThisApplication.Panels.Control(PanelKey))
      Return True
    End If
    Return False
  End Function
  ' Prompt the User
  Private Sub ControlPrompt(ByVal BalPrompt As DevComponents.DotNetBar.Balloon, _
                   ByVal Target As System.Windows.Forms.Control)
    ' Shows the balloon owned by the target control without setting a location.
    BalPrompt.Show(CType(Target, Control))
  End Sub

#End Region

End Class
