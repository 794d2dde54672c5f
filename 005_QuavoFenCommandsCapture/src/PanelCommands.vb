' Commands here act on the capture panel. Two close a warning window and may store an opt-out
' setting, two open a capture device's own dialogs, two create or destroy the preview overlay, and
' one resets the device. The device commands inherit CaptureBaseCommand and resolve its
' CaptureDevice through Common, either with IsSupported and GetDevice or with GetCaptMgrDevice.
' They exit without effect when the device or attribute is unavailable. Several of them call
' Common.CancelRegionSelection first, so a region pick in progress ends before a dialog or reset
' runs.
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices

Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Operations

Imports System.Windows

Imports dn = DevComponents.DotNetBar

#Region "Acquisition Options"
''' <summary>
''' Warning when selecting a region to analyze.
''' </summary>
<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
Public Class PreviewRegionSelectionWarning
    Inherits BaseCommand

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' The command source's CommandParameter is read as an array: the first element is the warning
    ''' window, and the third element, when present, carries the link text. Any other sender, or a
    ''' parameter that is not an array, is ignored.
    ''' </summary>
    Private Sub PreviewRegionSelectionWarning_Executed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Dim RecordCmd As McCommandSource = TryCast(sender, McCommandSource)
        If RecordCmd Is Nothing OrElse Not IsArray(RecordCmd.CommandParameter) Then Exit Sub
        Dim Param As Array = CType(RecordCmd.CommandParameter, Array)
        ' Only this exact text turns the warning off, by writing EnableWarning False to the
        ' module's CaptureRegionSelection settings. The window below is then hidden whether or not
        ' the setting was written.
        If Param.Length >= 3 AndAlso Param(2) IsNot Nothing AndAlso Param(2).ToString() = "DoNotShowCaptureRegionSelectionWarning" Then
            'user is saying do not show this message anymore.
            CType(Common.m_Application.Settings(My.Resources._sModule, "CaptureRegionSelection"), Interop.IMcSettings).Set("EnableWarning", False)
        End If
        ' Both the balloon and the warning box are hidden, so either form of the warning closes. A
        ' first element that is not a McWindow ends the command with nothing hidden.
        Dim Warning As McWindow = TryCast(Param(0), McWindow)
        If Warning Is Nothing Then Exit Sub
        Warning.HideBalloon()
        Warning.HideWarningBox()
    End Sub

End Class
''' <summary>
''' Warning when capture type does not match between viewing window and analysis window.
''' </summary>
<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
Public Class PreviewCaptureMatchWarning
    Inherits BaseCommand

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' The opt-out is written to the PreviewCaptureMatch settings group rather than
    ''' CaptureRegionSelection, so turning this warning off leaves the region-selection warning
    ''' enabled.
    ''' </summary>
    Private Sub PreviewCaptureMatchWarning_Executed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Dim RecordCmd As McCommandSource = TryCast(sender, McCommandSource)
        If RecordCmd Is Nothing OrElse Not IsArray(RecordCmd.CommandParameter) Then Exit Sub
        Dim Param As Array = CType(RecordCmd.CommandParameter, Array)
        ' As with the region-selection warning, the setting is only written when the third
        ' element is the link's text. Other values just close the warning.
        If Param.Length >= 3 AndAlso Param(2) IsNot Nothing AndAlso Param(2).ToString() = "DoNotShowCantCopyMeasurementsToCapture" Then
            'user is saying do not show this message anymore.
            CType(Common.m_Application.Settings(My.Resources._sModule, "PreviewCaptureMatch"), Interop.IMcSettings).Set("EnableWarning", False)
        End If
        Dim Warning As McWindow = TryCast(Param(0), McWindow)
        If Warning Is Nothing Then Exit Sub
        Warning.HideBalloon()
        Warning.HideWarningBox()
    End Sub

End Class
#End Region

#Region "Configure Dialog.."
<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
Public Class ConfigureDialog
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Runs only when the device reports support for the configure-dialog attribute. Any exception,
    ''' from the lookup or from the dialog write, is caught and dropped, so callers see no error,
    ''' and the Finally has still fired CaptureDone.
    ''' </summary>
    Private Sub ConfigureDialog_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Try
            Common.CancelRegionSelection()

            If Common.IsSupported(Me.CaptureDevice, mcCaptAttrIDs.mcCaptAttrShowCaptureConfigureDialog) Then
                ' Listeners are told that the UI blocks capture while the dialog is up.
                ' Writing 1 to the attribute shows the dialog, and CaptureDone is only fired
                ' after that write returns or fails.
                Common.FireCaptureAcquiring(CaptureEvents.CaptureUIBlocksCapture)
                Try
                    Dim CaptDev As IMcCaptDevice2 = Common.GetDevice(Me.CaptureDevice)
                    CaptDev.Attributes(mcCaptAttrIDs.mcCaptAttrShowCaptureConfigureDialog).Value = 1
                Finally
                    Common.FireCaptureAcquiring(CaptureEvents.CaptureDone)
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
#End Region

#Region "Capture Options Dialog..."
<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
Public Class OptionsDialog
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Follows ConfigureDialog's flow but drives the general capture dialog attribute. Region
    ''' selection is cancelled before the support check, so it is cancelled even when the device
    ''' lacks this dialog.
    ''' </summary>
    Private Sub OptionsDialog_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Try
            Common.CancelRegionSelection()

            If Common.IsSupported(Me.CaptureDevice, mcCaptAttrIDs.mcCaptAttrShowCaptureDialog) Then
                ' Announced before the device lookup, so the Finally below pairs it with
                ' CaptureDone even if GetDevice or the attribute write throws.
                Common.FireCaptureAcquiring(CaptureEvents.CaptureUIBlocksCapture)
                Try
                    Dim CaptDev As IMcCaptDevice2 = Common.GetDevice(Me.CaptureDevice)
                    CaptDev.Attributes(mcCaptAttrIDs.mcCaptAttrShowCaptureDialog).Value = 1
                Finally
                    Common.FireCaptureAcquiring(CaptureEvents.CaptureDone)
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
#End Region

#Region "PreviewOverlay"

''' <summary>
''' Create preview overlay for given device, and returns the preview overlay reference. If it is not possible to
''' create a preview overlay, a null value is returned.
''' </summary>
<ThreadingBehavior(Behavior:=ThreadAffinity.STA)> _
Public Class CreatePreviewOverlay
    Inherits CaptureBaseCommand

    ''' <summary>
    ''' Holds the result for the caller after Execute. It keeps its earlier value when the device
    ''' cannot be resolved, because the handler exits before assigning.
    ''' </summary>
    Private _PreviewOverlay As McGraphOverlay
    <CommandParameter()> _
    Public Property PreviewOverlay() As McGraphOverlay
        Get
            Return _PreviewOverlay
        End Get
        Set(ByVal Value As McGraphOverlay)
            _PreviewOverlay = Value
        End Set
    End Property

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Private Sub CreatePreviewOverlay_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Dim iCaptMgr As IMcCaptureManagerDevice2 = Nothing
        Dim iDevice As Integer
        If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iDevice, iCaptMgr) Then Exit Sub
        ' TryCast yields Nothing when the manager returns something other than a McGraphOverlay,
        ' so callers must test the property for Nothing.
        Me.PreviewOverlay = TryCast(iCaptMgr.CreatePreviewOverlay(), McGraphOverlay)
    End Sub

End Class

<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
Public Class DestroyPreviewOverlay
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Counterpart of CreatePreviewOverlay: asks the same capture manager device to drop its
    ''' preview overlay, and does nothing when the device cannot be resolved.
    ''' </summary>
    Private Sub DestroyPreviewOverlay_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Dim iCaptMgr As IMcCaptureManagerDevice2 = Nothing
        Dim iDevice As Integer
        If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iDevice, iCaptMgr) Then
            Exit Sub
        End If
        iCaptMgr.DestroyPreviewOverlay()
    End Sub

End Class

#End Region

#Region "CaptureDevice Misc"
<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
Public Class ResetDevice
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Private Sub ResetDevice_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Executed
        Dim iCaptMgr As IMcCaptureManagerDevice2 = Nothing
        Dim iDevice As Integer
        If Not Common.GetCaptMgrDevice(Me.CaptureDevice, iDevice, iCaptMgr) Then Exit Sub
        ' Region selection is cancelled only after the device lookup succeeds and before Reset.
        ' When the lookup fails, nothing changes at all.
        Common.CancelRegionSelection()
        iCaptMgr.Reset()
    End Sub

End Class

#End Region
