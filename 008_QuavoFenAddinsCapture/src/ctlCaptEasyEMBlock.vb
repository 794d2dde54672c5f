' Keeps two mutually exclusive check boxes and a gain slider in step with the capture device's
' easy EM gain attribute. User clicks handled in chkGain_CheckValueChanged write the chosen mode
' to the attribute, while device attribute-change callbacks call RefreshControl to pull the value
' back into the controls. Two flags stop feedback loops: m_bIgnoreControls mutes check-box
' handlers while code sets Checked itself, and m_bIgnoreCaptAttrEvents mutes device callbacks
' while code writes the attribute. m_CaptAttrs must be assigned before InitControls or
' RefreshControl run, since both dereference it directly.
Partial Public Class ctlCaptEasyEMBlock
    Private m_App As IQL.Application.McApplication
    Private m_CaptControls As McAddInCaptureControls
    Private m_Capture As IQL.Capture.McCapture
    Private m_CaptDevice As IQL.Capture.McCaptDevice
    Private m_CaptAttrs As IQL.Capture.McCaptDevAttributes
    Private m_EasyEMAttrID As QuavoFen.IQL.Capture.mcCaptAttrIDs
    Private m_EMGainAttrID As QuavoFen.IQL.Capture.mcCaptAttrIDs
    Private m_bPreview As Boolean
    Private m_bSupportPvw As Boolean
    ''' <summary>
    ''' Starts True so check-box events raised during InitializeComponent and before the first
    ''' RefreshControl are ignored.
    ''' </summary>
    Private m_bIgnoreControls As Boolean = True
    Private m_bIgnoreCaptAttrEvents As Boolean
    Private m_bLayoutDone As Boolean = False
    ''' <summary>
    ''' True means the device sets EM gain automatically and the slider is disabled.
    ''' </summary>
    Private m_bEasyEM As Boolean = True

    Public Sub New()
        MyBase.New()

        m_bIgnoreControls = True
        InitializeComponent()
    End Sub

    Public Sub Terminate()
        m_App = Nothing
        m_Capture = Nothing
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' Support is rechecked on every Enabled change, so the whole group is hidden when the
        ' device lacks the attribute.
        InitControls()
        MyBase.OnEnabledChanged(e)
    End Sub

    Private Sub InitControls()
        If m_CaptAttrs.IsSupported(m_EasyEMAttrID) = 1 Then
            Me.chkEasyEMGain.Enabled = True
            Me.chkManualEMGain.Enabled = True
            Me.chkEasyEMGain.Visible = True
            Me.chkManualEMGain.Visible = True
            Me.sldEMGain.Visible = True
            Me.sldEMGain.Enabled = Not m_bEasyEM
        Else
            Me.chkEasyEMGain.Visible = False
            Me.chkManualEMGain.Visible = False
            Me.sldEMGain.Visible = False
        End If
    End Sub

    Public Sub RefreshControl()
        ' Any nonzero attribute value counts as easy mode, for example 1 or 2 give True and 0
        ' gives False.
        m_bEasyEM = CBool(m_CaptAttrs.Item(m_EasyEMAttrID).Value <> 0)
        ' Setting Checked below raises CheckedChangedEx, and this flag keeps those events from
        ' writing back to the device.
        m_bIgnoreControls = True
        Me.chkEasyEMGain.Checked = m_bEasyEM
        Me.chkManualEMGain.Checked = Not m_bEasyEM
        Me.sldEMGain.Enabled = Not m_bEasyEM
        m_bIgnoreControls = False
    End Sub

    Private Sub chkGain_CheckValueChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles chkEasyEMGain.CheckedChangedEx, chkManualEMGain.CheckedChangedEx
        If m_bIgnoreControls Then Return
        If m_CaptAttrs.IsSupported(m_EasyEMAttrID) = False Then Return

        ' Acts only when the event's NewChecked is the sending box itself.
        If e.NewChecked Is sender Then
            m_bIgnoreControls = True
            m_bIgnoreCaptAttrEvents = True
            ' Either box yields the same mode: checking Easy gives True, checking Manual gives Not
            ' True, which is False.
            m_bEasyEM = CBool(IIf(sender Is chkEasyEMGain, chkEasyEMGain.Checked, Not chkManualEMGain.Checked))
            ' Device callbacks are muted so the notification for this write does not re-enter
            ' RefreshControl midway.
            m_CaptAttrs.Item(m_EasyEMAttrID).Value = IIf(m_bEasyEM, 1, 0)

            ' Both boxes are forced so exactly one stays checked.
            Me.chkEasyEMGain.Checked = m_bEasyEM
            Me.chkManualEMGain.Checked = Not m_bEasyEM
            Me.sldEMGain.Enabled = Not m_bEasyEM
            If m_bEasyEM Then
                sldEMGain.Refresh()
            End If
            m_bIgnoreCaptAttrEvents = False
            m_bIgnoreControls = False
        End If
    End Sub

    Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As IQL.Capture.McCaptDevice, ByVal CaptAttribute As IQL.Capture.McCaptDevAttribute, ByVal PropChanged As Integer)
        If m_bIgnoreCaptAttrEvents Then Return

        If CInt(PropChanged) = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropCurrentSectionChanged Then
            PropChanged = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropCurrentSection
        ElseIf CInt(PropChanged) = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropNumSections Then
            PropChanged = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropChanged
        ElseIf CInt(PropChanged) = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropSectionNameChanged Then
            PropChanged = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropSectionName
        ElseIf CInt(PropChanged) = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropStringValue Then
            PropChanged = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropValue
        ElseIf CInt(PropChanged) = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropVisibility Then
            PropChanged = IQL.Capture.mcCaptDevAttributeProp.mcCaptDevAttributePropVisible
        End If

        ' Only the watched attribute on the bound device triggers a refresh.
        If (CaptDevice Is m_CaptDevice) AndAlso (CaptAttribute.AttrID = m_EasyEMAttrID) Then
            RefreshControl()
        End If
    End Sub

    Private Sub ctlCaptEasyEMBlock_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Same release as Terminate, plus the add-in controls reference.
        m_App = Nothing
        m_CaptControls = Nothing
        m_Capture = Nothing
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing
    End Sub
End Class
