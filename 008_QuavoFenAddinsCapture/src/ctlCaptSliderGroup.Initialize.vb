Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture

Partial Public Class ctlCaptSliderGroup

    ''' <summary>
    ''' Binds the group to one attribute of a device: False when the attribute is not supported.
    ''' Otherwise it keeps the context, the value type ("Integer" or "Double") and the element of an
    ''' array attribute (-1 for a single value), shows the image, sets the slider's stepping
    ''' (bCustomized) and whether a write stops the preview, builds the range and value, writes
    ''' edits through the delay timer and follows the device's attribute changes.
    ''' </summary>
    Public Function Initialize(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCapture As McCapture,
                               ByVal mcCaptDevice As McCaptDevice, ByVal mcCaptAttrs As McCaptDevAttributes, ByVal AttrID As Integer,
                               ByVal bPreview As Boolean, ByVal sValueType As String, ByVal iArrayIndex As Integer,
                               ByVal Image As System.Drawing.Image, ByVal bCustomized As Boolean, ByVal bStopPreview As Boolean) As Boolean
        Me.m_bIgnoreControls = True
        If mcCaptAttrs Is Nothing OrElse mcCaptAttrs.IsSupported(AttrID) <> 1 Then Return False

        If Me.m_Capture IsNot Nothing Then RemoveHandler Me.m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        Me.m_App = mcApplication
        Me.m_CaptControls = mcCaptureAddIn
        Me.m_Capture = mcCapture
        Me.m_CaptDevice = mcCaptDevice
        Me.m_CaptAttrs = mcCaptAttrs
        Me.m_AttrID = CType(AttrID, mcCaptAttrIDs)
        Me.m_bPreview = bPreview
        Me.m_bSupportPvw = CType(mcCaptAttrs(AttrID), IMcCaptDevAttribute2).SupportPvw
        Me.m_bPreviewSupported = Me.m_bSupportPvw
        Me.m_ValueType = sValueType
        Me.m_bValueTypeInt = (sValueType = "Integer")
        Me.m_AttrArrayIndex = iArrayIndex
        Me.m_bAttrArraySupport = (iArrayIndex >= 0)
        Me.m_bStopPreview = bStopPreview
        Me.pbImage.Image = Image
        Me.sldControl.Customized = bCustomized

        RemoveHandler WaitTimer.Tick, AddressOf TimeDelayedSet
        AddHandler WaitTimer.Tick, AddressOf TimeDelayedSet
        WaitTimer.Interval = 250

        InitControls()
        m_bLayoutDone = True
        RefreshControl()
        AddHandler Me.m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        Me.m_bIgnoreControls = False
        Return True
    End Function

End Class
