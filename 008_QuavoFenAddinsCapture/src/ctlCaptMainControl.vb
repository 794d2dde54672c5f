' A capture-settings panel that shows exposure time (spin box, logarithmic slider and unit combo),
' an auto-exposure button, a bin-adjust check box, an EM or visual gain sub-control, and binning,
' bit depth and resolution combos, each only when the device reports the matching attribute as
' supported. Refresh reads the shared lock state, then InitControls stacks the visible rows from
' the top, sizes the panel and loads each range, and RefreshControls pulls the current values.
' User edits go back to the device attributes, to PvwValue in preview and to Value otherwise.
' Exposure edits only store m_dCurExpTime and restart WaitTimer; ExpTimeDelayedSet performs the
' write. The m_bIgnoreControls, m_bIgnoreCaptAttrEvents and m_bIgnoreCaptBinAttrEvents flags are
' raised around programmatic updates, so control events and device notifications do not feed back
' into each other.
Option Explicit On

Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Application
Imports DevComponents.DotNetBar

''' <summary>
''' The panel expects to sit two levels below a McCapturePanel, because InitControls casts
''' Parent.Parent to that type to retitle its bxMainControl button; any other host fails at that
''' cast.
''' </summary>
<Global.System.CLSCompliant(False)> _
<Global.System.Runtime.InteropServices.Guid("BC57D1B4-1B66-4E12-BDCD-B4D253B05D8C")> _
Public Class ctlCaptMainControl
    Inherits CaptureSubPanel


#Region "Private declarations"

    ''' <summary>
    ''' Display unit chosen in cmbExpTimeUnits. Each member pairs with a value of m_dExpUnitsFactor:
    ''' 1 for ceuMSec, 1000 for ceuSec and 60000 for ceuMin.
    ''' </summary>
    Private Enum CaptExpUnits As Integer
        ceuMSec
        ceuSec
        ceuMin
    End Enum

    ''' <summary>
    ''' Capture object passed on to the EasyEM block and the gain slider group when they are
    ''' initialized.
    ''' </summary>
    Private WithEvents m_Capture As McCapture
    Private m_CaptDevice As McCaptDevice
    Private m_CaptAttrs As McCaptDevAttributes
    ''' <summary>
    ''' Attribute IDs start at -1, the "no attribute" marker; ResetAttr skips any negative ID, so
    ''' clearing an ID is enough to leave that attribute out of a reset.
    ''' </summary>
    Private m_ExpAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_BinAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_BitDepthAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ResAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_AEAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ExpBinAdjAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    ''' <summary>
    ''' Bound by InitControls to the OCGM attribute or, failing that, to VisualGain, so btnReset
    ''' resets whichever gain was bound last.
    ''' </summary>
    Private m_EMGainAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_EasyEMGainAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_DAEAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_pIQApp As McApplication
    ''' <summary>
    ''' True only in the preview lock state; it decides whether values go to the preview side
    ''' (PvwValue) or the acquisition side (Value) of an attribute.
    ''' </summary>
    Private m_bPreview As Boolean
    Private m_CaptExpUnits As CaptExpUnits
    ''' <summary>
    ''' Divisor from exposure values as held in m_ExpRange and m_dCurExpTime to the unit shown in
    ''' the spin box, for example 2500 / 1000 = 2.5 when seconds are selected.
    ''' </summary>
    Private m_dExpUnitsFactor As Double
    ''' <summary>
    ''' Exposure last chosen in the controls or read from the device, on the same scale as
    ''' m_ExpRange; ExpTimeDelayedSet writes exactly this value to the device.
    ''' </summary>
    Private m_dCurExpTime As Double
    ''' <summary>
    ''' Selected binning index remembered, so a cancelled Edit dialog can put the combo back where
    ''' it was.
    ''' </summary>
    Private m_iCurBinSel As Integer
    Private m_iCurBitDepthSel As Integer
    Private m_iCurResolutionSel As Integer
    Private m_CustomBinIdx As Integer
    ''' <summary>
    ''' Limits and step of the exposure attribute; read by GetValidExpTime for clamping and by both
    ''' SetExpControlRange overloads to scale the slider and spin box.
    ''' </summary>
    Private m_ExpRange As CaptAttrRange
    Private m_BitDepthRange As CaptAttrRange
    Private m_ResRange As CaptAttrRange
    Private m_BinLogBase As Boolean
    Private m_bBinTableSup As Boolean
    Private m_BinStep As Integer
    ''' <summary>
    ''' Four bounds of binning indices, stored as X min, X max, Y min, Y max by
    ''' InitBinComboBoxValues.
    ''' </summary>
    Private m_BinRange(3) As Integer
    Private m_bExpSupport As Boolean
    Private m_bAESupport As Boolean
    Private m_bBinAdjSupport As Boolean
    Private m_bBinSupport As Boolean
    Private m_bBitDepthSupport As Boolean
    Private m_bResSupport As Boolean
    ''' <summary>
    ''' Set when the binning attribute flags mark it read-only; LockControls then leaves that
    ''' attribute's lock alone.
    ''' </summary>
    Private m_bBinReadOnly As Boolean
    Private m_bEMGainSupport As Boolean
    ''' <summary>
    ''' Shared capture-control object that holds the lock state under the "CaptMainPanel" key, the
    ''' custom binning pair and the preview on/off switch.
    ''' </summary>
    Private m_CaptControls As McAddInCaptureControls
    Private m_ExpPrecision As Integer
    Private m_bIsDigital As Boolean
    ''' <summary>
    ''' Starts True, so control events raised while the designer code builds the controls do nothing
    ''' before any device attribute is available.
    ''' </summary>
    Private m_bIgnoreControls As Boolean = True
    ''' <summary>
    ''' Raised while this panel reads or writes exposure or resolution, so
    ''' CaptDevice_AttributeChanged ignores the resulting notifications instead of refreshing the
    ''' controls again.
    ''' </summary>
    Private m_bIgnoreCaptAttrEvents As Boolean
    Private m_bIgnoreCaptBinAttrEvents As Boolean
    ''' <summary>
    ''' Combo index of the extra custom binning entry, or -1 when there is none; UpdateBinValue
    ''' removes the entry at this index before inserting a new one.
    ''' </summary>
    Private m_iCustomBinIndex As Integer = -1
    ''' <summary>
    ''' Custom binning as a pair of bin factors (not attribute indices), exchanged with
    ''' m_CaptControls.CustomBinValue.
    ''' </summary>
    Private m_iCustomBinValues() As Integer = {-1, -1}

    ''' <summary>
    ''' Default is locked: no preview, acquisition values, attributes locked.
    ''' </summary>
    Private m_LockState As CaptLockState = CaptLockState.clsLocked
    ''' <summary>
    ''' Restarted on every exposure edit; ExpTimeDelayedSet stops it after writing m_dCurExpTime to
    ''' the device.
    ''' </summary>
    Private WaitTimer As New Timer()
    ''' <summary>
    ''' Slider position after the last programmatic or handled move; UpdateExpControl subtracts it
    ''' from the new position to spot a single-step move.
    ''' </summary>
    Private _iOldSliderVal As Integer = 0
    ''' <summary>
    ''' Runs only between CaptDevice_BeforePreview, when the DynamicAutoExpOn option is set, and
    ''' CaptDevice_AfterPreview; DynAERefresh is the refresh routine with the matching event
    ''' signature.
    ''' </summary>
    Private DynAETimer As New Timer()
    Private m_bRemovingHandlers As Boolean = False
#End Region

#Region "Constructeurs"
    Public Sub New()
        MyBase.New()
        ' Set explicitly before InitializeComponent, because designer property assignments raise
        ' ValueChanged and CheckedChanged events that would otherwise try to write to attributes
        ' that are still Nothing.
        Me.m_bIgnoreControls = True
        'Initialisation du Designer
        InitializeComponent()
        Me.m_bIgnoreControls = False

        AddHandler Me.Disposed, AddressOf ctlCaptMainControl_Disposed
    End Sub

#End Region

#Region "Methodes publiques ou Worker"
    ''' <summary>
    ''' InitControls has to run before RefreshControls: it sets the support flags and fills the
    ''' combos that the refresh routines test and index into.
    ''' </summary>
    Public Overrides Sub Refresh()
        ' The lock state is shared through m_CaptControls, so a state chosen in another panel
        ' using the same key is picked up here.
        Me.m_LockState = CType(Me.m_CaptControls.AcquirePreviewLock("CaptMainPanel"), CaptLockState)
        ' Both acquire and locked states count as non-preview, so they read and write the
        ' acquisition values.
        Me.m_bPreview = IIf(Me.m_LockState = CaptLockState.clsPreview, True, False)
        InitControls()
        RefreshControls()

        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' Decimals used for the slider rounding and the spin box: never fewer than 3, and more only
    ''' when milliseconds are shown and the step needs them. Example: step 0.0001 ms gives
    ''' m_ExpPrecision 4, kept in ms but reduced to 3 in seconds or minutes.
    ''' </summary>
    Private Function GetValidPrecision() As Integer
        Return CInt(IIf(m_dExpUnitsFactor = 1 AndAlso m_ExpPrecision > 3, m_ExpPrecision, 3))
    End Function

    ''' <summary>
    ''' Loads the exposure range from the device, repairs an unusable step or default, derives the
    ''' display precision, and scales slider and spin box to it before loading the current value
    ''' into the spin box.
    ''' </summary>
    Private Sub SetExpControlRange(ByVal CaptExpAttr As McCaptDevAttribute, ByVal bPreview As Boolean)
        Dim dLog10 As Double
        Dim lFlagsRange As Integer
        Dim dStep, dMin, dMax As Object
        Dim dDef As Object = Nothing
        Dim vTableVal As Object = Nothing
        Dim vTableDesc As Object = Nothing

        dMax = Nothing
        dMin = Nothing
        dStep = Nothing
        dDef = Nothing

        ' Fallback range of 0.01 to 60000 with step 0.01 and default 100 for when no attribute is
        ' passed.
        If CaptExpAttr Is Nothing Then
            m_ExpRange.min = 0.01
            m_ExpRange.max = 60000
            m_ExpRange.inc = 0.01
            m_ExpRange.def = 100
        End If

        ' The preview range is used only for a digital device in preview; an analog device in
        ' preview uses the acquisition range.
        If bPreview AndAlso m_bIsDigital Then
            CType(CaptExpAttr, IMcCaptDevAttribute2).GetPvwRangeExp(dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange)

        Else
            CType(CaptExpAttr, IMcCaptDevAttribute2).GetRangeExp(dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange)
        End If

        ' A conversion failure calls ShowError and returns before any control is touched, although
        ' m_ExpRange fields assigned before the failure keep their new values.
        Try
            m_ExpRange.min = CDbl(dMin)
            If Err.Number <> 0 Then
                m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ExpAttrID & ".GetRangeExp.Min - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
                Return
            End If
            m_ExpRange.max = CDbl(dMax)
            If Err.Number <> 0 Then
                m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ExpAttrID & ".GetRangeExp.Max - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
                Return
            End If
            m_ExpRange.inc = CDbl(dStep)
            If Err.Number <> 0 Then
                m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ExpAttrID & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
                Return
            End If
            m_ExpRange.def = CDbl(dDef)
            If Err.Number <> 0 Then
                m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ExpAttrID & ".GetRangeExp.Default - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
                Return
            End If
        Catch ex As Exception
            Me.m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ExpAttrID & "Wrong data type", Err, "ctlCaptMainControl", 0, Err.Number)
            Return
        End Try
        ' Step repair: a zero step, or one larger than the maximum, becomes a hundredth of the
        ' span. Example: min 0.01, max 60000 gives a step of 599.9999.
        If (m_ExpRange.inc = 0) Or (m_ExpRange.inc > m_ExpRange.max) Then
            '.inc must be less or equal to (.max-.min)
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ExpAttrID & ".Step = 0 or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ExpRange.inc = (m_ExpRange.max - m_ExpRange.min) / 100
        End If

        ' An out-of-range default is replaced by the minimum after reporting it.
        If (m_ExpRange.def > m_ExpRange.max) Or (m_ExpRange.def < m_ExpRange.min) Then
            'Default is between min and max inclusive.
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ExpAttrID & ".Default < .Min or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ExpRange.def = m_ExpRange.min
        End If

        ' Setting Minimum, Maximum and Value below raises control events that must not be treated
        ' as user edits.
        Me.m_bIgnoreControls = True

        ' Precision is the number of decimals the step needs. Example: step 0.05 gives log10
        ' -1.30, so 2 decimals; a step of 5 gives 0.70, so 0 decimals.
        dLog10 = Math.Log10(m_ExpRange.inc)
        If dLog10 >= 0 Then
            m_ExpPrecision = 0
        Else
            m_ExpPrecision = CInt(Math.Ceiling(Math.Abs(dLog10)))
        End If

        Dim iPrecision As Integer = GetValidPrecision()

        ' The slider works in thousandths of log10 of the exposure, so one slider range covers
        ' several decades. Example: 0.01 to 60000 maps to -2000 to 4778.
        sldExpTime.Minimum = ConvertExpTimeToSlider(m_ExpRange.min, iPrecision)
        sldExpTime.Maximum = ConvertExpTimeToSlider(m_ExpRange.max, iPrecision)
        sldExpTime.Step = 1

        nudExpTime.Minimum = ConvertExpTimeToSpin(m_ExpRange.min)
        nudExpTime.Maximum = ConvertExpTimeToSpin(m_ExpRange.max)
        ' Spin step is the attribute step when milliseconds are shown and that step is finer than
        ' 0.001; otherwise 0.001 of the shown unit (1 ms when seconds are shown).
        nudExpTime.Increment = CType(IIf(m_dExpUnitsFactor = 1 AndAlso m_ExpRange.inc < 1E-03, m_ExpRange.inc, 1E-03), Double)
        nudExpTime.DecimalPlaces = iPrecision

        ' The current value uses the same preview or acquisition side as the range read above.
        If bPreview AndAlso m_bIsDigital Then
            m_dCurExpTime = CType(CaptExpAttr, IMcCaptDevAttribute2).PvwValue
        Else
            m_dCurExpTime = CType(CaptExpAttr, IMcCaptDevAttribute2).Value
        End If


        ' Only the spin box is loaded here; the slider position is set by RefreshExpControl.
        nudExpTime.Value = ConvertExpTimeToSpin(m_dCurExpTime)

        Me.m_bIgnoreControls = False

    End Sub

    ''' <summary>
    ''' Reads binning range and current value and rebuilds cmbBinning through InitBinComboBoxValues;
    ''' does nothing when no attribute is given.
    ''' </summary>
    Private Sub SetBinControlRange(ByVal CaptBinAttr As McCaptDevAttribute, ByVal bPreview As Boolean)
        Dim vVal As Object
        Dim lFlagsRange As Integer
        Dim dStep, dMin, dMax As Object
        Dim dDef As Object = Nothing
        Dim vTableVal As Object = Nothing
        Dim vTableDesc As Object = Nothing

        dMax = Nothing
        dMin = Nothing
        dStep = Nothing
        dDef = Nothing

        If CaptBinAttr Is Nothing Then
            Return
        End If

        ' The range comes from the preview side whenever bPreview is set, while the current value
        ' below needs both bPreview and a digital device.
        If bPreview Then
            CType(CaptBinAttr, IMcCaptDevAttribute2).GetPvwRangeExp(dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange)
        Else
            CType(CaptBinAttr, IMcCaptDevAttribute2).GetRangeExp(dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange)
        End If

        If bPreview AndAlso m_bIsDigital Then
            vVal = CType(CaptBinAttr, IMcCaptDevAttribute2).PvwValue
        Else
            vVal = CType(CaptBinAttr, IMcCaptDevAttribute2).Value
        End If

        ' The value is expected to be a two-element array of X and Y attribute indices; the combo
        ' is rebuilt around it.
        InitBinComboBoxValues(vVal(0), vVal(1), Me.cmbBinning, dMin, dMax, dStep, dDef, vTableVal, lFlagsRange, bPreview)

    End Sub

    ''' <summary>
    ''' Reads the bit-depth range, repairs step and default without reporting, then fills
    ''' cmbBitDepth from the attribute's description table. A missing attribute leaves a 1..1 range
    ''' and the combo untouched.
    ''' </summary>
    Private Sub SetBitDepthControlRange(ByVal CaptBitDepthAttr As McCaptDevAttribute, ByVal bPreview As Boolean)
        Dim vVal As Object
        Dim lFlagsRange As Integer
        Dim dStep, dMin, dMax As Object
        Dim dDef As Object = Nothing
        Dim vTableVal As Object = Nothing
        Dim vTableDesc As Object = Nothing

        dMax = Nothing
        dMin = Nothing
        dStep = Nothing
        dDef = Nothing

        If CaptBitDepthAttr Is Nothing Then
            m_BitDepthRange.min = 1
            m_BitDepthRange.max = 1
            m_BitDepthRange.inc = 1
            m_BitDepthRange.def = 1
            Return
        End If
        '================================================================
        '================================================================
        '=========================== BIT DEPTH ==========================
        '================================================================
        '================================================================

        If bPreview AndAlso m_bIsDigital Then
            CType(CaptBitDepthAttr, IMcCaptDevAttribute2).GetPvwRangeExp(dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange)
        Else
            CType(CaptBitDepthAttr, IMcCaptDevAttribute2).GetRangeExp(dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange)
        End If
        m_BitDepthRange.min = CDbl(dMin)
        If Err.Number <> 0 Then
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_BitDepthAttrID & ".GetRangeExp.Min - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
            Return
        End If
        m_BitDepthRange.max = CDbl(dMax)
        If Err.Number <> 0 Then
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_BitDepthAttrID & ".GetRangeExp.Max - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
            Return
        End If
        m_BitDepthRange.inc = CDbl(dStep)
        If Err.Number <> 0 Then
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_BitDepthAttrID & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
            Return
        End If
        m_BitDepthRange.def = CDbl(dDef)
        If Err.Number <> 0 Then
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_BitDepthAttrID & ".GetRangeExp.Default - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
            Return
        End If

        ' Unlike the exposure and resolution versions, step and default are repaired here without
        ' calling ShowError.
        If (m_BitDepthRange.inc = 0) Or (m_BitDepthRange.inc > m_BitDepthRange.max) Then
            '.inc must be less or equal to (.max-.min)
            m_BitDepthRange.inc = 1
        End If

        If (m_BitDepthRange.def > m_BitDepthRange.max) Or (m_BitDepthRange.def < m_BitDepthRange.min) Then
            'Default is between min and max inclusive.
            m_BitDepthRange.def = m_BitDepthRange.min
        End If

        If bPreview AndAlso m_bIsDigital Then
            vVal = CType(CaptBitDepthAttr, IMcCaptDevAttribute2).PvwValue
        Else
            vVal = CType(CaptBitDepthAttr, IMcCaptDevAttribute2).Value
        End If
        ' The combo entries come from the description table, not from m_BitDepthRange; the range
        ' fields are only stored.
        InitBitDepthComboBoxValues(Me.cmbBitDepth, vVal, dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange, bPreview)

    End Sub

    ''' <summary>
    ''' Same flow as SetBitDepthControlRange, for resolution, except that a repaired step or default
    ''' is also reported through ShowError.
    ''' </summary>
    Private Sub SetResControlRange(ByVal CaptResAttr As McCaptDevAttribute, ByVal bPreview As Boolean)
        Dim vVal As Object
        Dim lFlagsRange As Integer
        Dim dStep, dMin, dMax As Object
        Dim dDef As Object = Nothing
        Dim vTableVal As Object = Nothing
        Dim vTableDesc As Object = Nothing

        dMax = Nothing
        dMin = Nothing
        dStep = Nothing
        dDef = Nothing

        If CaptResAttr Is Nothing Then
            m_ResRange.min = 1
            m_ResRange.max = 1
            m_ResRange.inc = 1
            m_ResRange.def = 1
            Return
        End If

        If bPreview AndAlso m_bIsDigital Then
            CType(CaptResAttr, IMcCaptDevAttribute2).GetPvwRangeExp(dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange)
        Else
            CType(CaptResAttr, IMcCaptDevAttribute2).GetRangeExp(dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange)
        End If
        m_ResRange.min = CDbl(dMin)
        If Err.Number <> 0 Then
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ResAttrID & ".GetRangeExp.Min - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
            Return
        End If
        m_ResRange.max = CDbl(dMax)
        If Err.Number <> 0 Then
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ResAttrID & ".GetRangeExp.Max - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
            Return
        End If
        m_ResRange.inc = CDbl(dStep)
        If Err.Number <> 0 Then
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ResAttrID & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
            Return
        End If
        m_ResRange.def = CDbl(dDef)
        If Err.Number <> 0 Then
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ResAttrID & ".GetRangeExp.Default - Wrong data type", Err, "ctlCaptExposure", 0, Err.Number)
            Return
        End If

        If (m_ResRange.inc = 0) Or (m_ResRange.inc > m_ResRange.max) Then
            '.inc must be less or equal to (.max-.min)
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ResAttrID & ".Step = 0 or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ResRange.inc = 1
        End If

        If (m_ResRange.def > m_ResRange.max) Or (m_ResRange.def < m_ResRange.min) Then
            'Default is between min and max inclusive.
            m_pIQApp.ShowError("McCaptureDevice::Attributes!" & Me.m_ResAttrID & ".Default < .Min or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ResRange.def = m_ResRange.min
        End If

        If bPreview AndAlso m_bIsDigital Then
            vVal = CType(CaptResAttr, IMcCaptDevAttribute2).PvwValue
        Else
            vVal = CType(CaptResAttr, IMcCaptDevAttribute2).Value
        End If
        ' Resolution values are indices into the description table, which InitResComboBoxValues
        ' turns into the combo items.
        InitResComboBoxValues(Me.cmbResolution, vVal, dMin, dMax, dStep, dDef, vTableVal, vTableDesc, lFlagsRange, bPreview)


    End Sub
    ''' <summary>
    ''' Lays the rows out top to bottom in a fixed order: exposure, AE and bin-adjust row, EasyEM or
    ''' gain block, binning, bit depth, resolution, then the lock row. lTotalMoveUp is the running
    ''' top offset; each shown row is placed at it and then adds its height and margins, so hidden
    ''' rows leave no gap. The panel height is set from the final offset.
    ''' </summary>
    Private Sub InitControls()
        Dim lTotalMoveUp As Integer = 0
        Dim bObjAddedToControlsCollection As Boolean = False

        SuspendLayout()

        ' A row is shown when its attribute is supported and either preview is off, the attribute
        ' supports preview, or the device is not digital; analog devices therefore show every
        ' supported row in preview too.
        If m_CaptAttrs.IsSupported(m_ExpAttrID) = 1 AndAlso ((Not m_bPreview) Or (m_bPreview And CType(m_CaptAttrs(m_ExpAttrID), IMcCaptDevAttribute2).SupportPvw) Or (Not m_bIsDigital)) Then
            'Exposure

            Me.nudExpTime.Visible = True
            Me.sldExpTime.Visible = True
            Me.cmbExpTimeUnits.Visible = True
            ' The exposure spin box and slider keep their designer positions; only their heights
            ' and margins are added to the running offset.
            lTotalMoveUp += Me.nudExpTime.Margin.Top + Me.nudExpTime.Height + Me.nudExpTime.Margin.Bottom + Me.sldExpTime.Margin.Top + Me.sldExpTime.Height + Me.sldExpTime.Margin.Bottom

            m_bExpSupport = True
            ' m_bExpSupport is set before the range load, so the refresh and update routines know
            ' exposure is active.
            SetExpControlRange(m_CaptAttrs(m_ExpAttrID), m_bPreview)

            SetSuperToolTip(Me.nudExpTime, My.Resources.SuperToolTips.sExposureTime, Nothing, My.Resources.SuperToolTips.sExposureTimeInfo, Nothing)
            SetSuperToolTip(Me.cmbExpTimeUnits, My.Resources.SuperToolTips.sExposureTimeUnits, Nothing, My.Resources.SuperToolTips.sExposureTimeUnitsInfo, Nothing)
            SetSuperToolTip(Me.sldExpTime, My.Resources.SuperToolTips.sExposureTime, Nothing, My.Resources.SuperToolTips.sExposureTimeInfo, Nothing)

        Else
            Me.nudExpTime.Visible = False
            Me.sldExpTime.Visible = False
            Me.cmbExpTimeUnits.Visible = False
            m_bExpSupport = False
        End If

        If m_CaptAttrs.IsSupported(m_AEAttrID) = 1 Then
            'Auto Exposure
            Me.btnCalcAE.Visible = True
            ' Placed directly below the exposure rows, or at the top when exposure is hidden.
            Me.btnCalcAE.Top = lTotalMoveUp + Me.btnCalcAE.Margin.Top
            m_bAESupport = True
            SetSuperToolTip(Me.btnCalcAE, My.Resources.SuperToolTips.sAutoExposure, Nothing, My.Resources.SuperToolTips.sAutoExposureInfo, Nothing)
        Else
            Me.btnCalcAE.Visible = False
            m_bAESupport = False
        End If

        If m_CaptAttrs.IsSupported(m_ExpBinAdjAttrID) = 1 Then
            'Exposure binning adjust
            Me.chkBinAdjust.Visible = True
            ' The bin-adjust check box shares a row with btnCalcAE, so it is placed at the same
            ' top. The row height is added only once below, if either is shown.
            Me.chkBinAdjust.Top = lTotalMoveUp + Me.chkBinAdjust.Margin.Top
            m_bBinAdjSupport = True
            ' The attribute ID stored in Tag is what chkbox_CheckedChangedEx reads back to know
            ' which attribute to write.
            Me.chkBinAdjust.Tag = m_ExpBinAdjAttrID
            ' Checked only when the attribute value is exactly 1.
            If CType(m_CaptAttrs(m_ExpBinAdjAttrID), IMcCaptDevAttribute2).Value = 1 Then
                Me.chkBinAdjust.Checked = True
            Else
                Me.chkBinAdjust.Checked = False
            End If
            SetSuperToolTip(Me.chkBinAdjust, My.Resources.SuperToolTips.sAdjustExposureBinning, Nothing, My.Resources.SuperToolTips.sAdjustExposureBinningInfo, Nothing)
        Else
            Me.chkBinAdjust.Visible = False
            m_bBinAdjSupport = False
        End If

        ' One shared row height is added when either the AE button or the bin-adjust box is shown.
        If m_bAESupport Or m_bBinAdjSupport Then
            lTotalMoveUp += Me.btnCalcAE.Margin.Top + Me.btnCalcAE.Height + Me.btnCalcAE.Margin.Bottom
        End If

        Dim bEasyEMSupport As Boolean
        ' EasyEM
        bEasyEMSupport = (m_CaptAttrs.IsSupported("Easy EM") = 1)
        ' The EasyEM block needs both the "Easy EM" and "OCGM" attributes; it takes OCGM as its
        ' gain attribute.
        If m_CaptAttrs.IsSupported("Easy EM") = 1 AndAlso _
            m_CaptAttrs.IsSupported("OCGM") = 1 AndAlso _
            ((Not Me.m_bPreview) Or (m_bPreview And CType(m_CaptAttrs("Easy EM"), IMcCaptDevAttribute2).SupportPvw Or (Not m_bIsDigital))) Then

            bObjAddedToControlsCollection = False
            ' The block is created once and reused; bObjAddedToControlsCollection records whether
            ' it still has to be added to Controls after a successful Initialize.
            If EasyEMBlockControl Is Nothing Then
                EasyEMBlockControl = New ctlCaptEasyEMBlock()
                bObjAddedToControlsCollection = True
            Else
                EasyEMBlockControl.Visible = True
            End If

            'base the AddIn's EMGain on the EasyEM Enumerated value
            Me.m_EMGainAttrID = CType(m_CaptAttrs("OCGM"), IMcCaptDevAttribute2).AttrID
            Me.m_EasyEMGainAttrID = CType(m_CaptAttrs("Easy EM"), IMcCaptDevAttribute2).AttrID
            ' Initialize receives the shared capture objects and both attribute IDs; a False
            ' result makes the block go away instead of being placed.
            If Me.EasyEMBlockControl.Initialize(Me.m_pIQApp, Me.m_CaptControls, Me.m_Capture, Me.m_CaptDevice, Me.m_CaptAttrs, CInt(Me.m_EasyEMGainAttrID), CInt(Me.m_EMGainAttrID), Me.m_bPreview, "Double", -1, Nothing, False) Then
                If bObjAddedToControlsCollection Then
                    Me.Controls.Add(EasyEMBlockControl)
                End If
                ' Stretched to panel width and anchored left and right, so it follows later panel
                ' resizes.
                Me.EasyEMBlockControl.Width = Me.Width
                Me.EasyEMBlockControl.Location = New Point(0, lTotalMoveUp + Me.EasyEMBlockControl.Margin.Top)
                Me.EasyEMBlockControl.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
                CType(EasyEMBlockControl.sldEMGain.sldControl, Control).Text = My.Resources.Resources.sEMGain
                lTotalMoveUp += Me.EasyEMBlockControl.Margin.Top + Me.EasyEMBlockControl.Height + Me.EasyEMBlockControl.Margin.Bottom
                SetSuperToolTip(EasyEMBlockControl.sldEMGain, My.Resources.SuperToolTips.sEMGain, My.Resources.Resources.fade_in_32, My.Resources.SuperToolTips.sEMGainInfo, Nothing)
            Else
                ' When Initialize fails the block leaves Controls and the reference is dropped, so
                ' the next InitControls creates a new block.
                Me.Controls.Remove(EasyEMBlockControl)
                EasyEMBlockControl = Nothing
            End If
        Else
            ' Kept but hidden when EasyEM does not apply, so a later InitControls can show it
            ' again without recreating it.
            If EasyEMBlockControl IsNot Nothing Then EasyEMBlockControl.Visible = False
        End If

        ' Cooled CCD EM Gain
        'Do not show if EasyEM is true
        If m_CaptAttrs.IsSupported("OCGM") = 1 AndAlso
            m_CaptAttrs.IsSupported("Easy EM") = 0 AndAlso
            ((Not Me.m_bPreview) Or (m_bPreview And CType(m_CaptAttrs("OCGM"), IMcCaptDevAttribute2).SupportPvw Or (Not m_bIsDigital))) Then
            ' This OCGM branch needs "Easy EM" to report 0, so it never shows while the EasyEM
            ' block is eligible for the same attribute.
            bObjAddedToControlsCollection = False
            If Me.EMGainControl Is Nothing Then
                EMGainControl = New Addins.Capture.ctlCaptSliderGroup
                bObjAddedToControlsCollection = True
            Else
                EMGainControl.Visible = True
            End If

            'base the AddIn's EMGain on the OCGM Attribute 
            Me.m_EMGainAttrID = CType(m_CaptAttrs("OCGM"), IMcCaptDevAttribute2).AttrID

            ' The same slider group object serves OCGM here and VisualGain in the next branch;
            ' only the bound attribute ID and the label differ.
            If EMGainControl.Initialize(Me.m_pIQApp, Me.m_CaptControls, Me.m_Capture, Me.m_CaptDevice, Me.m_CaptAttrs, CInt(Me.m_EMGainAttrID), Me.m_bPreview, "Double", -1, Nothing, False, False) Then
                If bObjAddedToControlsCollection Then
                    Me.Controls.Add(EMGainControl)
                End If
                Me.EMGainControl.Width = Me.Width
                Me.EMGainControl.Location = New Point(0, lTotalMoveUp + Me.EMGainControl.Margin.Top)
                Me.EMGainControl.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
                CType(EMGainControl.sldControl, Control).Text = My.Resources.Resources.sEMGain
                lTotalMoveUp += Me.EMGainControl.Margin.Top + Me.EMGainControl.Height + Me.EMGainControl.Margin.Bottom
                SetSuperToolTip(EMGainControl.sldControl, My.Resources.SuperToolTips.sEMGain, My.Resources.Resources.fade_in_32, My.Resources.SuperToolTips.sEMGainInfo, Nothing)
                SetSuperToolTip(EMGainControl.nudControl, My.Resources.SuperToolTips.sEMGain, My.Resources.Resources.fade_in_32, My.Resources.SuperToolTips.sEMGainInfo, Nothing)
            Else
                ' Clearing the reference makes the next InitControls build a new slider group.
                EMGainControl = Nothing
            End If

        ElseIf m_CaptAttrs.IsSupported("VisualGain") = 1 AndAlso
           m_CaptAttrs.IsSupported("Easy EM") = 0 AndAlso
           ((Not Me.m_bPreview) Or (m_bPreview And CType(m_CaptAttrs("VisualGain"), IMcCaptDevAttribute2).SupportPvw Or (Not m_bIsDigital))) Then

            ' VisualGain is used only when the OCGM branch did not apply and EasyEM is reported
            ' unsupported.
            bObjAddedToControlsCollection = False
            If Me.EMGainControl Is Nothing Then
                EMGainControl = New Addins.Capture.ctlCaptSliderGroup
                bObjAddedToControlsCollection = True
            Else
                EMGainControl.Visible = True
            End If

            Me.m_EMGainAttrID = CType(m_CaptAttrs("VisualGain"), IMcCaptDevAttribute2).AttrID
            If EMGainControl.Initialize(Me.m_pIQApp, Me.m_CaptControls, Me.m_Capture, Me.m_CaptDevice, Me.m_CaptAttrs, CInt(Me.m_EMGainAttrID), Me.m_bPreview, "Double", -1, Nothing, False, False) Then
                If bObjAddedToControlsCollection Then
                    Me.Controls.Add(EMGainControl)
                End If
                Me.EMGainControl.Width = Me.Width
                Me.EMGainControl.Location = New Point(0, lTotalMoveUp + Me.EMGainControl.Margin.Top)
                Me.EMGainControl.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
                CType(EMGainControl.sldControl, Control).Text = My.Resources.Resources.sVisualGain
                lTotalMoveUp += Me.EMGainControl.Margin.Top + Me.EMGainControl.Height + Me.EMGainControl.Margin.Bottom
                SetSuperToolTip(EMGainControl.sldControl, My.Resources.SuperToolTips.sVisualGain, My.Resources.Resources.fade_in_32, My.Resources.SuperToolTips.sVisualGainInfo, Nothing)
                SetSuperToolTip(EMGainControl.nudControl, My.Resources.SuperToolTips.sVisualGain, My.Resources.Resources.fade_in_32, My.Resources.SuperToolTips.sVisualGainInfo, Nothing)
            Else
                EMGainControl = Nothing
            End If

        Else
            ' With no gain attribute usable, any existing gain group is hidden, not removed.
            If EMGainControl IsNot Nothing Then EMGainControl.Visible = False
        End If


        If m_CaptAttrs.IsSupported(m_BinAttrID) = 1 AndAlso ((Not Me.m_bPreview) Or (m_bPreview And CType(m_CaptAttrs(m_BinAttrID), IMcCaptDevAttribute2).SupportPvw) Or (Not m_bIsDigital)) Then
            'Binning
            lblBinning.Visible = True
            lblBinning.Top = lTotalMoveUp + lblBinning.Margin.Top
            cmbBinning.Visible = True
            cmbBinning.Top = lTotalMoveUp + cmbBinning.Margin.Top
            lTotalMoveUp += cmbBinning.Margin.Top + cmbBinning.Height + cmbBinning.Margin.Bottom
            m_bBinSupport = True
            If m_bPreview Then
                ' Flag bit &H10 marks the attribute read-only; InitBinComboBoxValues, called next,
                ' sets Enabled again from bit 16 of the range flags, so that later setting is what
                ' the user sees.
                If (CType(m_CaptAttrs(m_BinAttrID), IMcCaptDevAttribute2).PvwFlags And &H10) Then
                    cmbBinning.Enabled = False
                    m_bBinReadOnly = True
                Else
                    cmbBinning.Enabled = True
                    m_bBinReadOnly = False
                End If
            Else
                If (CType(m_CaptAttrs(m_BinAttrID), IMcCaptDevAttribute2).Flags And &H10) Then
                    cmbBinning.Enabled = False
                    m_bBinReadOnly = True
                Else
                    cmbBinning.Enabled = True
                    m_bBinReadOnly = False
                End If
            End If
            ' The combo items are rebuilt every time InitControls runs, including on each
            ' lock-state change.
            SetBinControlRange(m_CaptAttrs(m_BinAttrID), m_bPreview)
            SetSuperToolTip(Me.cmbBinning, My.Resources.SuperToolTips.sBinning, My.Resources.Resources.Tiles_32, My.Resources.SuperToolTips.sBinningInfo, Nothing)
        Else
            lblBinning.Visible = False
            cmbBinning.Visible = False
            m_bBinSupport = False
            m_bBinReadOnly = False
        End If

        If m_CaptAttrs.IsSupported(m_BitDepthAttrID) = 1 AndAlso ((Not Me.m_bPreview) Or (m_bPreview And CType(m_CaptAttrs(m_BitDepthAttrID), IMcCaptDevAttribute2).SupportPvw) Or (Not m_bIsDigital)) Then
            'Bit Depth
            lblBitDepth.Visible = True
            lblBitDepth.Top = lTotalMoveUp + lblBitDepth.Margin.Top
            cmbBitDepth.Visible = True
            cmbBitDepth.Top = lTotalMoveUp + cmbBitDepth.Margin.Top
            lTotalMoveUp += cmbBitDepth.Margin.Top + cmbBitDepth.Height + cmbBitDepth.Margin.Bottom
            m_bBitDepthSupport = True
            SetBitDepthControlRange(m_CaptAttrs(m_BitDepthAttrID), m_bPreview)
            SetSuperToolTip(Me.cmbBitDepth, My.Resources.SuperToolTips.sBitDepth, My.Resources.Resources.gain_Mono_32, My.Resources.SuperToolTips.sBitDepthInfo, Nothing)
        Else
            lblBitDepth.Visible = False
            cmbBitDepth.Visible = False
            m_bBitDepthSupport = False
        End If

        If m_CaptAttrs.IsSupported(m_ResAttrID) = 1 AndAlso ((Not Me.m_bPreview) Or (m_bPreview And CType(m_CaptAttrs(m_ResAttrID), IMcCaptDevAttribute2).SupportPvw) Or (Not m_bIsDigital)) Then
            'Resolution
            lblResolution.Visible = True
            lblResolution.Top = lTotalMoveUp + lblResolution.Margin.Top
            cmbResolution.Visible = True
            cmbResolution.Top = lTotalMoveUp + cmbResolution.Margin.Top
            lTotalMoveUp += cmbResolution.Margin.Top + cmbResolution.Height + cmbResolution.Margin.Bottom
            m_bResSupport = True
            SetResControlRange(m_CaptAttrs(m_ResAttrID), m_bPreview)
            SetSuperToolTip(Me.cmbResolution, My.Resources.SuperToolTips.sResolution, My.Resources.Resources.views_32, My.Resources.SuperToolTips.sResolutionInfo, Nothing)
        Else
            lblResolution.Visible = False
            cmbResolution.Visible = False
            m_bResSupport = False
        End If

        ' Checking the state boxes here must not re-enter chkLocked_CheckedChanged.
        Me.m_bIgnoreControls = True
        Select Case Me.m_LockState
            ' Acquire and preview unlock the attributes (LockControls(True) sets Lock = False);
            ' the locked state locks them.
            Case CaptLockState.clsAcquire
                btnLocked.Text = My.Resources.Resources.sCapture
                chkAcquire.Checked = True
                chkPreview.Checked = False
                chkLocked.Checked = False

                LockControls(True)
                ' The host panel's title button shows the preview title only in preview; acquire
                ' and locked share the acquisition title.
                CType(CType(Me.Parent.Parent, McCapturePanel).bxMainControl, ButtonX).Text = My.Resources.Resources.cCaptMainPanelAcquireTitle
            Case CaptLockState.clsPreview
                btnLocked.Text = My.Resources.Resources.sPreview
                chkAcquire.Checked = False
                chkPreview.Checked = True
                chkLocked.Checked = False
                LockControls(True)
                CType(CType(Me.Parent.Parent, McCapturePanel).bxMainControl, ButtonX).Text = My.Resources.Resources.cCaptMainPanelPreviewTitle
            Case CaptLockState.clsLocked
                btnLocked.Text = My.Resources.Resources.sLocked
                chkAcquire.Checked = False
                chkPreview.Checked = False
                chkLocked.Checked = True
                LockControls(False)
                CType(CType(Me.Parent.Parent, McCapturePanel).bxMainControl, ButtonX).Text = My.Resources.Resources.cCaptMainPanelAcquireTitle
        End Select
        Me.m_bIgnoreControls = False

        ' Final panel height is the stacked rows plus the lock row, so the host panel can stack
        ' sub-panels without overlap.
        Me.Height = lTotalMoveUp + Me.btnLocked.Margin.Top + Me.btnLocked.Height + Me.btnLocked.Margin.Bottom

        ResumeLayout()

        SetSuperToolTip(Me.btnReset, My.Resources.SuperToolTips.sResetDefault, Nothing, My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)
        SetSuperToolTip(Me.btnLocked, My.Resources.SuperToolTips.sLocked, Nothing, My.Resources.SuperToolTips.sLockedInfo, Nothing)

    End Sub

    ''' <summary>
    ''' Each refresh routine returns early when its support flag is clear, so hidden rows are not
    ''' read.
    ''' </summary>
    Private Sub RefreshControls()
        RefreshExpControl()
        RefreshBinControl()
        RefreshBitDepthControl()
        RefreshResolutionControl()

    End Sub

    ''' <summary>
    ''' Sets Lock = Not bUnlock on every supported attribute that also supports preview; the default
    ''' argument means a bare call locks. Binning is skipped while read-only.
    ''' </summary>
    Private Sub LockControls(Optional ByVal bUnlock As Boolean = False)

        If m_CaptAttrs.IsSupported(m_ExpAttrID) = 1 AndAlso CType(m_CaptAttrs(m_ExpAttrID), IMcCaptDevAttribute2).SupportPvw Then
            CType(m_CaptAttrs(m_ExpAttrID), IMcCaptDevAttribute2).Lock = Not bUnlock
        End If

        If m_CaptAttrs.IsSupported(m_AEAttrID) = 1 AndAlso CType(m_CaptAttrs(m_AEAttrID), IMcCaptDevAttribute2).SupportPvw Then
            CType(m_CaptAttrs(m_AEAttrID), IMcCaptDevAttribute2).Lock = Not bUnlock
        End If

        If m_CaptAttrs.IsSupported(m_ExpBinAdjAttrID) = 1 AndAlso CType(m_CaptAttrs(m_ExpBinAdjAttrID), IMcCaptDevAttribute2).SupportPvw Then
            CType(m_CaptAttrs(m_ExpBinAdjAttrID), IMcCaptDevAttribute2).Lock = Not bUnlock
        End If

        If m_CaptAttrs.IsSupported("OCGM") = 1 AndAlso CType(m_CaptAttrs("OCGM"), IMcCaptDevAttribute2).SupportPvw Then
            CType(m_CaptAttrs("OCGM"), IMcCaptDevAttribute2).Lock = Not bUnlock
        End If

        If m_CaptAttrs.IsSupported("VisualGain") = 1 AndAlso CType(m_CaptAttrs("VisualGain"), IMcCaptDevAttribute2).SupportPvw Then
            CType(m_CaptAttrs("VisualGain"), IMcCaptDevAttribute2).Lock = Not bUnlock
        End If

        If m_CaptAttrs.IsSupported(m_BinAttrID) = 1 AndAlso CType(m_CaptAttrs(m_BinAttrID), IMcCaptDevAttribute2).SupportPvw AndAlso Not m_bBinReadOnly Then
            CType(m_CaptAttrs(m_BinAttrID), IMcCaptDevAttribute2).Lock = Not bUnlock
        End If

        If m_CaptAttrs.IsSupported(m_BitDepthAttrID) = 1 AndAlso CType(m_CaptAttrs(m_BitDepthAttrID), IMcCaptDevAttribute2).SupportPvw Then
            CType(m_CaptAttrs(m_BitDepthAttrID), IMcCaptDevAttribute2).Lock = Not bUnlock
        End If

        If m_CaptAttrs.IsSupported(m_ResAttrID) = 1 AndAlso CType(m_CaptAttrs(m_ResAttrID), IMcCaptDevAttribute2).SupportPvw Then
            CType(m_CaptAttrs(m_ResAttrID), IMcCaptDevAttribute2).Lock = Not bUnlock
        End If


    End Sub

    ''' <summary>
    ''' Keeps _iOldSliderVal in step with programmatic moves, so the next slider event measures its
    ''' step from here.
    ''' </summary>
    Private Sub SetExpTimeSliderValue(ByVal val As Integer)
        sldExpTime.Value = val
        Me._iOldSliderVal = val

    End Sub

    ''' <summary>
    ''' Keeps spin box and slider in sync. bToScroll True means the spin box changed and the slider
    ''' follows; False means the slider moved and the spin box follows. A changed value restarts
    ''' WaitTimer rather than writing to the device.
    ''' </summary>
    Private Sub UpdateExpControl(ByVal bToScroll As Boolean)

        Dim iVScrollPos As Integer
        Dim dNewExpTime As Double

        If Me.m_bExpSupport = False Then
            Return
        End If

        Me.m_bIgnoreCaptAttrEvents = True

        Dim iPrecision As Integer = GetValidPrecision()

        Me.m_bIgnoreControls = True
        If bToScroll Then

            ' nudExpTime_ValueChanged has already stored the spin value in m_dCurExpTime, so this
            ' differs only when clamping to the attribute range changed it.
            dNewExpTime = GetValidExpTime(Me.ConvertExpTimeFromSpin(Me.nudExpTime.Value))
            If dNewExpTime <> Me.m_dCurExpTime Then
                m_dCurExpTime = dNewExpTime
                WaitTimer.Stop()
                WaitTimer.Start()

            End If

            SetExpTimeSliderValue(ConvertExpTimeToSlider(Me.m_dCurExpTime, iPrecision))

        Else

            iVScrollPos = Me.sldExpTime.Value
            ' Number of slider steps since the last handled position; the slider step is 1, so a
            ' single arrow-key or click move gives ±1.
            Dim iDiff As Integer = iVScrollPos - Me._iOldSliderVal

            dNewExpTime = ConvertExpTimeFromSlider(iVScrollPos, iPrecision)
            ' A single-step move is handled even when rounding leaves the exposure unchanged, so
            ' each step still moves the value.
            If dNewExpTime <> m_dCurExpTime OrElse Math.Abs(iDiff) = Me.sldExpTime.Step Then
                Dim dDiffUnits As Double
                dDiffUnits = dNewExpTime - m_dCurExpTime

                ' On the log slider one step at short exposures can be smaller than a spin
                ' increment. Example: at 0.010 ms (slider -2000) a step to -1999 rounds to 0.010
                ' again, so the value is pushed one 0.001 increment to 0.011 and the slider jumps
                ' to -1959.
                If Math.Abs(dDiffUnits) < Me.ConvertExpTimeFromSpin(Me.nudExpTime.Increment) AndAlso Math.Abs(iDiff) = Me.sldExpTime.Step Then
                    dDiffUnits = Me.ConvertExpTimeFromSpin(Me.nudExpTime.Increment) * Math.Sign(iDiff)
                    dNewExpTime = GetValidExpTime(Me.m_dCurExpTime + dDiffUnits)
                    SetExpTimeSliderValue(ConvertExpTimeToSlider(dNewExpTime, iPrecision))
                End If
                m_dCurExpTime = dNewExpTime
                WaitTimer.Stop()
                WaitTimer.Start()

            End If
            ' Read back after a possible reposition above, so the next step is measured from where
            ' the slider actually sits.
            Me._iOldSliderVal = sldExpTime.Value


            ' m_bIgnoreControls is still set, so this assignment does not re-enter
            ' nudExpTime_ValueChanged.
            Me.nudExpTime.Value = Me.ConvertExpTimeToSpin(Me.m_dCurExpTime)

        End If
        Me.m_bIgnoreControls = False

        Me.m_bIgnoreCaptAttrEvents = False

    End Sub

    ''' <summary>
    ''' Pulls the current exposure from the device and shows it in both controls. The slider gets
    ''' the value clamped to m_ExpRange; the spin box gets it as read.
    ''' </summary>
    Private Sub RefreshExpControl()

        If Me.m_bExpSupport = False Then
            Return
        End If


        '===========================================================================================
        '===========================================================================================
        ' Exposure

        If Me.m_bPreview AndAlso Me.m_bIsDigital Then
            Me.m_dCurExpTime = CType(Me.m_CaptAttrs(m_ExpAttrID), IMcCaptDevAttribute2).PvwValue
        Else
            Me.m_dCurExpTime = CType(Me.m_CaptAttrs(m_ExpAttrID), IMcCaptDevAttribute2).Value
        End If

        Me.m_bIgnoreControls = True
        Dim iPrecision As Integer = GetValidPrecision()
        SetExpTimeSliderValue(ConvertExpTimeToSlider(GetValidExpTime(Me.m_dCurExpTime), iPrecision))
        Me.nudExpTime.Value = Me.ConvertExpTimeToSpin(Me.m_dCurExpTime)

        Me.m_bIgnoreControls = False

    End Sub

    ''' <summary>
    ''' Finds the combo entry whose tag matches the device's X and Y indices; no match sets
    ''' SelectedIndex to -1. A non-array value leaves the combo unchanged.
    ''' </summary>
    Private Sub RefreshBinControl()
        Dim vVal As Object
        Dim lValX, lValY, lIndex As Integer

        If Me.m_bBinSupport = False Then
            Return
        End If


        '===========================================================================================
        '===========================================================================================
        ' Binning

        If Me.m_bPreview AndAlso Me.m_bIsDigital Then
            vVal = CType(Me.m_CaptAttrs(m_BinAttrID), IMcCaptDevAttribute2).PvwValue
        Else
            vVal = CType(Me.m_CaptAttrs(m_BinAttrID), IMcCaptDevAttribute2).Value
        End If
        If IsArray(vVal) = False Then
            Exit Sub
        End If

        Me.m_bIgnoreControls = True
        lValX = vVal(0)
        lValY = vVal(1)
        lIndex = Me.GetIndexAssociatedWithData(Me.cmbBinning, lValX, lValY)
        Me.cmbBinning.SelectedIndex = lIndex
        Me.m_iCurBinSel = lIndex
        Me.m_bIgnoreControls = False
    End Sub

    ''' <summary>
    ''' The device value is an index used directly as the combo index, matching
    ''' InitBitDepthComboBoxValues, which tags each item with its position.
    ''' </summary>
    Private Sub RefreshBitDepthControl()
        Dim vVal As Object
        Dim lVal As Integer

        If Me.m_bBitDepthSupport = False Then
            Return
        End If


        '===========================================================================================
        '===========================================================================================
        ' Bit Depth

        If Me.m_bPreview AndAlso Me.m_bIsDigital Then
            vVal = CType(Me.m_CaptAttrs(m_BitDepthAttrID), IMcCaptDevAttribute2).PvwValue
        Else
            vVal = CType(Me.m_CaptAttrs(m_BitDepthAttrID), IMcCaptDevAttribute2).Value
        End If
        lVal = CInt(vVal)

        Me.m_bIgnoreControls = True
        Me.cmbBitDepth.SelectedIndex = lVal
        Me.m_iCurBitDepthSel = lVal
        Me.m_bIgnoreControls = False
    End Sub

    Private Sub RefreshResolutionControl()
        Dim vVal As Object
        Dim lVal As Integer

        If Me.m_bResSupport = False Then
            Return
        End If


        ' The flag covers only the read; it is cleared again before the combo is updated.
        Me.m_bIgnoreCaptAttrEvents = True

        '===========================================================================================
        '===========================================================================================
        ' Resolution

        If Me.m_bPreview AndAlso Me.m_bIsDigital Then
            vVal = CType(Me.m_CaptAttrs(m_ResAttrID), IMcCaptDevAttribute2).PvwValue
        Else
            vVal = CType(Me.m_CaptAttrs(m_ResAttrID), IMcCaptDevAttribute2).Value
        End If
        Me.m_bIgnoreCaptAttrEvents = False
        lVal = CInt(vVal)

        Me.m_bIgnoreControls = True
        ' As with bit depth, the value is a position in the description table and used as the
        ' combo index.
        Me.cmbResolution.SelectedIndex = lVal
        Me.m_iCurResolutionSel = lVal
        Me.m_bIgnoreControls = False
    End Sub

    ''' <summary>
    ''' Rescales slider and spin box to the current unit from the stored m_ExpRange without reading
    ''' the device. Example: switching to seconds turns a 60000 ms maximum into 60 in the spin box;
    ''' the slider limits do not depend on the unit.
    ''' </summary>
    Private Sub SetExpControlRange()

        If Me.m_bExpSupport Then
            Dim iPrecision As Integer = GetValidPrecision()
            sldExpTime.Minimum = ConvertExpTimeToSlider(m_ExpRange.min, iPrecision)
            sldExpTime.Maximum = ConvertExpTimeToSlider(m_ExpRange.max, iPrecision)
            sldExpTime.Step = 1


            nudExpTime.Minimum = ConvertExpTimeToSpin(m_ExpRange.min)
            nudExpTime.Maximum = ConvertExpTimeToSpin(m_ExpRange.max)
            nudExpTime.Increment = CType(IIf(m_dExpUnitsFactor = 1 AndAlso m_ExpRange.inc < 1E-03, m_ExpRange.inc, 1E-03), Double)
            nudExpTime.DecimalPlaces = iPrecision
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the binning list. Range flag 4 means index-to-factor tables, 2 means factor =
    ''' 2^index, otherwise indices are factors and vStep is the step. Flag 1 lists one index for
    ''' both axes; otherwise X and Y are looped separately and only square pairs are kept. Only
    ''' factors 1 to 8 are listed, each item tagged with its index pair; a custom entry and a final
    ''' "Edit..." entry follow.
    ''' </summary>
    Private Function InitBinComboBoxValues(ByVal lCurValX As Long, ByVal lCurValY As Long, ByVal cmbBinning As DevComponents.DotNetBar.Controls.ComboBoxEx, _
                                ByVal vMin As Object, ByVal vMax As Object, ByVal vStep As Object, _
                                ByVal vDef As Object, _
                                ByVal vTableVal As Object, ByVal eFlagsRange As mcCaptAttRangeFlags, ByVal bPreview As Boolean) As Boolean
        Dim lBinX, lBinY As Integer
        Dim b As Boolean
        Dim ComboItemBin As DevComponents.Editors.ComboItem
        Dim iKey As Integer

        Dim b2(1) As Integer
        Dim b2ParamsIQ() As Integer
        Dim bInitBinComboBoxValuesOK As Boolean
        Dim bBinXYTableSup As Boolean
        Dim lDefBinIndex As Integer
        Dim lCustomBinIndex As Integer
        Dim lCounter1, lCounter2 As Integer
        Dim lBinVal1, lBinVal2 As Integer
        Dim l As Integer
        Dim lBinStep As Integer
        Dim bBinLogBase As Boolean
        Dim bBinTableSup As Boolean
        Dim BinText As String
        Dim sEditReplace As String

        '================================================================
        '================================================================
        '=========================== BINNING ============================
        '================================================================
        '================================================================
        bInitBinComboBoxValuesOK = True
        bBinXYTableSup = False
        bBinLogBase = False
        ' With a table or power-of-two scale the index always steps by 1; vStep applies only to
        ' plain factors.
        If CBool(eFlagsRange And 4) Then
            bBinXYTableSup = True
            lBinStep = 1
        ElseIf CBool(eFlagsRange And 2) Then
            bBinLogBase = True
            lBinStep = 1
        Else
            lBinStep = vStep
        End If
        Me.m_BinLogBase = bBinLogBase
        Me.m_bBinTableSup = bBinXYTableSup
        Me.m_BinStep = lBinStep
        Me.m_BinRange(0) = vMin(0)
        Me.m_BinRange(1) = vMax(0)
        Me.m_BinRange(2) = vMin(1)
        Me.m_BinRange(3) = vMax(1)

        bBinTableSup = False
        ' Y loop bounds are read only when flag 1 is clear, the case where X and Y are listed
        ' independently.
        If (CBool(eFlagsRange And 1) = False) Then
            lCounter1 = vMin(1)
            lCounter2 = vMax(1)
        Else
            bBinTableSup = True
        End If


        Me.m_bIgnoreControls = True

        cmbBinning.Items.Clear()
        m_iCustomBinIndex = -1
        If bBinTableSup Then
            '================================================================
            '  Beware of safe sets
            '================================================================
            lDefBinIndex = 0
            ' Example with flag 2 and indices 0 to 4: factors 1, 2, 4, 8 and 16 are produced, and
            ' 16 is left out by the 1 to 8 limit.
            For l = vMin(0) To vMax(0) Step lBinStep
                If bBinXYTableSup Then
                    lBinVal1 = vTableVal(0, l)
                    lBinVal2 = vTableVal(1, l)
                ElseIf bBinLogBase Then
                    lBinVal1 = CInt(2 ^ l)
                    lBinVal2 = CInt(2 ^ l)
                Else
                    lBinVal1 = l
                    lBinVal2 = l
                End If
                ' Tag holds attribute indices, not factors; cmb_SelectedValueChanged passes them
                ' straight to UpdateBinValue.
                b2ParamsIQ = New Integer() {l, l}
                If lBinVal1 >= 1 And lBinVal1 <= 8 Then
                    BinText = CStr(lBinVal1) & " x " & CStr(lBinVal2)
                    ComboItemBin = New DevComponents.Editors.ComboItem()
                    ComboItemBin.Text = BinText
                    ComboItemBin.Tag = b2ParamsIQ
                    iKey = cmbBinning.Items.Add(ComboItemBin)
                    ' The entry matching the device's current X and Y becomes the selection; with
                    ' no match the first entry is selected.
                    If l = lCurValX AndAlso l = lCurValY Then
                        lDefBinIndex = iKey
                    End If
                End If
            Next l
        Else
            ' binning is a 2-tuple with lBinX and lBinY Independent 
            '================================================================
            '================================================================
            lDefBinIndex = 0
            For lBinX = vMin(0) To vMax(0) Step lBinStep
                For lBinY = lCounter1 To lCounter2 Step lBinStep
                    If bBinXYTableSup Then
                        lBinVal1 = vTableVal(0, lBinX)
                        lBinVal2 = vTableVal(1, lBinY)
                    ElseIf bBinLogBase Then
                        lBinVal1 = CInt(2 ^ lBinX)
                        lBinVal2 = CInt(2 ^ lBinY)
                    Else
                        lBinVal1 = lBinX
                        lBinVal2 = lBinY
                    End If
                    b2ParamsIQ = New Integer() {lBinX, lBinY}
                    ' With independent axes only square binnings within 1 to 8 are listed, for
                    ' example 2 x 2 but not 2 x 4.
                    If lBinVal1 = lBinVal2 And (lBinVal1 >= 1 And lBinVal1 <= 8) Then
                        BinText = CStr(lBinVal1) & " x " & CStr(lBinVal2)
                        ComboItemBin = New DevComponents.Editors.ComboItem()
                        ComboItemBin.Text = BinText
                        ComboItemBin.Tag = b2ParamsIQ
                        iKey = cmbBinning.Items.Add(ComboItemBin)
                        If lBinX = lCurValX AndAlso lBinY = lCurValY Then
                            lDefBinIndex = iKey
                        End If
                    End If
                Next lBinY
            Next lBinX
        End If

        ' If the values supported by the twain driver for binning is not equal to the values supported
        ' by iQ, then set the combo box to the default twain value if it is supported by iQ. Also, add
        ' the default value to the combo options.
        If (CBool(eFlagsRange And 16) = False) Then
            b2(0) = 0
            b2(1) = 0
            ' When flag 16 is set this call is skipped and b2 keeps its zero values, so no custom
            ' entry is added below.
            b2 = Me.m_CaptControls.CustomBinValue(bPreview, False)
            m_iCustomBinValues = b2
        End If

        b = True
        ' A custom pair is used only when both factors are positive; in table mode both must also
        ' appear in the factor table, and the loop indices at the match become the entry's tag.
        If (b2(0) > 0) And (b2(1) > 0) Then
            lBinVal1 = b2(0)
            lBinVal2 = b2(1)
            If bBinXYTableSup Then
                b = False
                For lBinX = vMin(0) To vMax(0) Step lBinStep
                    If lBinVal1 = vTableVal(0, lBinX) Then
                        b = True
                        Exit For
                    End If
                Next lBinX
                If b Then
                    b = False
                    For lBinY = lCounter1 To lCounter2 Step lBinStep
                        If lBinVal2 = vTableVal(1, lBinY) Then
                            b = True
                            Exit For
                        End If
                    Next lBinY
                End If
            ElseIf bBinLogBase Then
                ' Power-of-two factors map back to indices by log2, for example 4 gives index 2.
                lBinX = Math.Log(lBinVal1) / Math.Log(2)
                lBinY = Math.Log(lBinVal2) / Math.Log(2)
            Else
                lBinX = lBinVal1
                lBinY = lBinVal2
            End If

            ' The custom entry goes after the generated ones and before "Edit..."; its index is
            ' kept so UpdateBinValue can replace it later.
            If b And (lBinVal1 > 0) And (lBinVal2 > 0) Then
                b2ParamsIQ = New Integer() {lBinX, lBinY}
                BinText = CStr(lBinVal1) & " x " & CStr(lBinVal2)
                ComboItemBin = New DevComponents.Editors.ComboItem()
                ComboItemBin.Text = BinText
                ComboItemBin.Tag = b2ParamsIQ
                lCustomBinIndex = cmbBinning.Items.Add(ComboItemBin)
                m_CustomBinIdx = lCustomBinIndex
                m_iCustomBinIndex = lCustomBinIndex

                If lBinX = lCurValX AndAlso lBinY = lCurValY Then
                    lDefBinIndex = lCustomBinIndex
                End If
            End If

        End If
        '===========================================================================================
        '===========================================================================================

        If Not m_pIQApp Is Nothing Then m_pIQApp.LocalizeControls(Me.Controls, My.Resources.Resources.cEdit, "Caption,ToolTipText")

        If Not m_pIQApp Is Nothing Then
            ' The localized word for Edit plus "..." is the caption of the last entry.
            sEditReplace = m_pIQApp.Localized(My.Resources.Resources.cEdit, "") & "..."
        Else
            sEditReplace = My.Resources.Resources.cEdit & "..."
        End If

        ComboItemBin = New DevComponents.Editors.ComboItem()
        ' The {-1, -1} tag is the marker that makes UpdateBinValue open the binning dialog instead
        ' of writing to the device.
        b2ParamsIQ = New Integer() {-1, -1}
        ComboItemBin.Text = sEditReplace ' "Edit..."
        ComboItemBin.Tag = b2ParamsIQ
        cmbBinning.Items.Add(ComboItemBin)
        If cmbBinning.Items.Count > 0 Then
            ' Editing is enabled only when range flag 16 is clear, whatever InitControls set
            ' before.
            cmbBinning.SelectedIndex = lDefBinIndex
            cmbBinning.Enabled = CBool(eFlagsRange And 16) = False
        Else
            bInitBinComboBoxValuesOK = False
            cmbBinning.Enabled = False
        End If

        ' Remembered so a cancelled Edit dialog can restore the selection.
        Me.m_iCurBinSel = cmbBinning.SelectedIndex
        Me.m_bIgnoreControls = False

        InitBinComboBoxValues = bInitBinComboBoxValuesOK

    End Function

    ''' <summary>
    ''' Linear search for the first item whose tag holds the given X and Y indices; returns -1 when
    ''' none match. The tags must be integer pairs, so this fits the binning combo only.
    ''' </summary>
    Private Function GetIndexAssociatedWithData(ByVal cb As DevComponents.DotNetBar.Controls.ComboBoxEx, ByVal iCurValX As Integer, ByVal iCurValY As Integer) As Integer
        Dim i As Integer
        Dim InfoType(1) As Integer
        GetIndexAssociatedWithData = -1
        For i = 0 To cb.Items.Count - 1
            InfoType(0) = CType(cb.Items(i), DevComponents.Editors.ComboItem).Tag(0)
            InfoType(1) = CType(cb.Items(i), DevComponents.Editors.ComboItem).Tag(1)
            If InfoType(0) = iCurValX And InfoType(1) = iCurValY Then
                Return i
            End If
        Next i
    End Function

    ''' <summary>
    ''' Arguments are attribute indices; the pair {-1, -1} comes from the "Edit..." entry and opens
    ''' the binning dialog. The dialog returns bin factors, which are converted to indices before
    ''' the value is written.
    ''' </summary>
    Private Sub UpdateBinValue(ByVal BinValX As Integer, ByVal BinValY As Integer)
        Dim av(1) As Integer
        Dim bv(1) As Integer
        Dim cb As DevComponents.Editors.ComboItem
        Dim DlgEditMainBinning As McCommandModalDialog
        Dim n As Integer
        Dim iNewIndex As Integer

        Dim sName As String
        Dim CaptBinAttr As McCaptDevAttribute


        ' Without a binning attribute nothing is changed.
        Try
            CaptBinAttr = Me.m_CaptAttrs(m_BinAttrID)
        Catch ex As Exception
            Return
        End Try

        If BinValX = -1 And BinValY = -1 Then

            ' The dialog receives the binning attribute through its Tag and hands its result back
            ' in the same Tag as an integer array of factors; a -1 means it was cancelled.
            DlgEditMainBinning = CType(m_pIQApp.Dialogs("EditBinning", 0), McCommandModalDialog)

            DlgEditMainBinning.Tag = CaptBinAttr
            DlgEditMainBinning.Show(0, Nothing)
            av = CType(DlgEditMainBinning.Tag, Integer())

            If av(0) <> -1 AndAlso av(1) <> -1 Then
                ' A square binning of at most 8 is already in the list, so it is only selected;
                ' anything else becomes the custom entry.
                If av(0) <= 8 AndAlso av(0) = av(1) Then
                    Me.ConvertBinValues(av, bv)
                    BinValX = bv(0)
                    BinValY = bv(1)
                    iNewIndex = Me.GetIndexAssociatedWithData(Me.cmbBinning, bv(0), bv(1))
                    Me.cmbBinning.SelectedIndex = iNewIndex
                Else
                    sName = CStr(av(0)) & " x " & CStr(av(1))
                    cb = New DevComponents.Editors.ComboItem()
                    cb.Text = sName
                    Me.ConvertBinValues(av, bv)
                    cb.Tag = bv
                    BinValX = bv(0)
                    BinValY = bv(1)

                    'set up iQ with binning values selected in the combo
                    m_iCustomBinValues(0) = av(0)
                    m_iCustomBinValues(1) = av(1)

                    ' The previous custom entry is removed first. Example: [1x1, 2x2, 4x4, 3x3,
                    ' Edit...] with custom index 3 loses 3x3, then the new entry goes in at index
                    ' 3, just before Edit....
                    If Not Me.m_iCustomBinIndex = -1 Then
                        Me.cmbBinning.Items.RemoveAt(Me.m_iCustomBinIndex)
                    End If
                    n = Me.cmbBinning.Items.Count - 1
                    Me.cmbBinning.Items.Insert(n, cb)
                    Me.cmbBinning.SelectedIndex = n
                    Me.m_iCustomBinIndex = n

                    ' Stores the new custom factors in the shared controls, where
                    ' InitBinComboBoxValues reads them back on the next rebuild.
                    Me.m_CaptControls.CustomBinValue(Me.m_bPreview, False) = m_iCustomBinValues
                End If
            Else
                ' Cancelled dialog: the selection returns to the entry chosen before Edit... and
                ' nothing is written.
                Me.cmbBinning.SelectedIndex = m_iCurBinSel
                Return
            End If

        End If
        ' Suppresses this panel's own binning notifications, so RefreshBinControl does not
        ' overwrite the selection just made.
        Me.m_bIgnoreCaptBinAttrEvents = True

        If CaptBinAttr Is Nothing Then
            'error
        Else
            Dim BinVal() As Integer = {BinValX, BinValY}
            ' Writes only when the pair differs from the device's current pair, on the preview
            ' side whenever m_bPreview is set.
            If Me.m_bPreview Then
                If Not (CType(CaptBinAttr, IMcCaptDevAttribute2).PvwValue(0) = BinVal(0) And CType(CaptBinAttr, IMcCaptDevAttribute2).PvwValue(1) = BinVal(1)) Then
                    CType(CaptBinAttr, IMcCaptDevAttribute2).PvwValue = BinVal
                End If
            Else
                If Not (CType(CaptBinAttr, IMcCaptDevAttribute2).Value(0) = BinVal(0) And CType(CaptBinAttr, IMcCaptDevAttribute2).Value(1) = BinVal(1)) Then
                    CType(CaptBinAttr, IMcCaptDevAttribute2).Value = BinVal
                End If
            End If

        End If

        Me.m_bIgnoreCaptBinAttrEvents = False
        Me.m_iCurBinSel = Me.cmbBinning.SelectedIndex
    End Sub


    ''' <summary>
    ''' Fills the combo from the description table, tagging each item with its position, and selects
    ''' the item at the current value. Returns False without touching the combo when the value is -1
    ''' or range flag 4 or 8 is clear.
    ''' </summary>
    Public Function InitBitDepthComboBoxValues(ByVal cmbBitDepth As DevComponents.DotNetBar.Controls.ComboBoxEx, ByVal Value As Object, ByVal vMin As Object, ByVal vMax As Object, _
                                                 ByVal vStep As Object, _
                                                 ByVal vDef As Object, _
                                                 ByVal vTableVal As Object, ByVal vTableDesc As Object, ByVal eFlagsRange As mcCaptAttRangeFlags, ByVal bPreview As Boolean) As Boolean
        Dim ComboItemBitDepth As DevComponents.Editors.ComboItem
        Dim lItemIdx As Integer
        Dim bInitBitDepthComboBoxValuesOK As Boolean = True
        Dim sBitDepth As Object
        Dim lIndex As Integer
        Dim iPosSel As Integer

        iPosSel = -1

        iPosSel = CInt(Value)
        If -1 = iPosSel Then
            bInitBitDepthComboBoxValuesOK = False
            InitBitDepthComboBoxValues = False
            Exit Function
        End If
        If (0 = (eFlagsRange And 4)) Then
            bInitBitDepthComboBoxValuesOK = False
            InitBitDepthComboBoxValues = False
            Exit Function
        End If
        '================================================================
        '================================================================
        '=========================== BIT DEPTH ==========================
        '================================================================
        '================================================================
        If (0 = (eFlagsRange And 8)) Then
            bInitBitDepthComboBoxValuesOK = False
            InitBitDepthComboBoxValues = False
            Exit Function
        End If

        Me.m_bIgnoreControls = True
        lItemIdx = 0
        lIndex = -1
        ' With no description table the existing items stay and only the selection logic runs.
        If Not (vTableDesc Is Nothing) Then

            cmbBitDepth.Items.Clear()

            For Each sBitDepth In vTableDesc
                ComboItemBitDepth = New DevComponents.Editors.ComboItem()
                ComboItemBitDepth.Text = CStr(sBitDepth)
                ComboItemBitDepth.Tag = lItemIdx
                cmbBitDepth.Items.Add(ComboItemBitDepth)
                If lItemIdx = iPosSel Then
                    lIndex = lItemIdx
                End If
                lItemIdx += 1
            Next
        End If
        ' A current value beyond the table leaves the selection as it was.
        If lIndex <> -1 Then
            cmbBitDepth.SelectedIndex = lIndex
        End If

        Me.m_bIgnoreControls = False
        InitBitDepthComboBoxValues = bInitBitDepthComboBoxValuesOK

    End Function

    ''' <summary>
    ''' Resolution counterpart of InitBitDepthComboBoxValues with the same checks: value not -1 and
    ''' range flags 4 and 8 both set.
    ''' </summary>
    Public Function InitResComboBoxValues(ByVal cmbResolution As DevComponents.DotNetBar.Controls.ComboBoxEx, ByVal Value As Object, ByVal vMin As Object, ByVal vMax As Object, _
                                                 ByVal vStep As Object, _
                                                 ByVal vDef As Object, _
                                                 ByVal vTableVal As Object, ByVal vTableDesc As Object, ByVal eFlagsRange As mcCaptAttRangeFlags, ByVal bPreview As Boolean) As Boolean
        Dim ComboItemRes As DevComponents.Editors.ComboItem
        Dim lItemIdx As Integer
        Dim bInitResComboBoxValuesOK As Boolean = True
        Dim sRes As Object
        Dim lIndex As Integer
        Dim iPosSel As Integer

        iPosSel = -1

        iPosSel = CInt(Value)
        If -1 = iPosSel Then
            bInitResComboBoxValuesOK = False
            InitResComboBoxValues = False
            Exit Function
        End If
        If (0 = (eFlagsRange And 4)) Then
            bInitResComboBoxValuesOK = False
            InitResComboBoxValues = False
            Exit Function
        End If
        If (0 = (eFlagsRange And 8)) Then
            bInitResComboBoxValuesOK = False
            InitResComboBoxValues = False
            Exit Function
        End If

        Me.m_bIgnoreControls = True
        lItemIdx = 0
        lIndex = -1
        If Not (vTableDesc Is Nothing) Then

            cmbResolution.Items.Clear()

            For Each sRes In vTableDesc
                ComboItemRes = New DevComponents.Editors.ComboItem()
                ComboItemRes.Text = CStr(sRes)
                ComboItemRes.Tag = lItemIdx
                cmbResolution.Items.Add(ComboItemRes)
                If lItemIdx = iPosSel Then
                    lIndex = lItemIdx
                End If
                lItemIdx += 1
            Next
        End If
        If lIndex <> -1 Then
            cmbResolution.SelectedIndex = lIndex
        End If

        Me.m_bIgnoreControls = False
        InitResComboBoxValues = bInitResComboBoxValuesOK
    End Function


#End Region

#Region "Methodes privees"

    ''' <summary>
    ''' Writes the calculate command to the auto-exposure attribute selected by the enum constant,
    ''' not through m_AEAttrID; the resulting exposure change arrives by notification.
    ''' </summary>
    Private Sub btnCalcAE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcAE.Click
        If Me.m_bIgnoreControls Then
            Return
        End If

        If Me.m_bAESupport = False Then
            Return
        End If

        Me.m_bIgnoreControls = True
        CType(Me.m_CaptAttrs(mcCaptAttrIDs.mcCaptAttrAutoExposure), IMcCaptDevAttribute2).Value = mcCaptAutoExpCmd.mcCaptAutoExpCmdCalc
        Me.m_bIgnoreControls = False
    End Sub

    Private Sub chkbox_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles chkBinAdjust.CheckedChangedEx
        Dim CaptAttrID As mcCaptAttrIDs
        Dim bSupported As Boolean = False
        If Me.m_bIgnoreControls Then
            Exit Sub
        End If
        ' The attribute ID comes from the Tag set in InitControls; sender is used late-bound.
        CaptAttrID = CType(sender.Tag, mcCaptAttrIDs)

        ' Only the exposure bin-adjust attribute is written, and only while it is supported.
        If CaptAttrID = mcCaptAttrIDs.mcCaptAttrExpBinningAdjust And Me.m_bBinAdjSupport Then
            bSupported = True
        End If

        If bSupported Then
            Me.m_bIgnoreControls = True
            If sender.Checked Then
                CType(Me.m_CaptAttrs(CaptAttrID), IMcCaptDevAttribute2).Value = 1
            Else
                CType(Me.m_CaptAttrs(CaptAttrID), IMcCaptDevAttribute2).Value = 0
            End If
            Me.m_bIgnoreControls = False
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the unit actually changes, then rescales the controls with the parameterless
    ''' SetExpControlRange and reloads the value. Example: 2500 ms shows as 2.5 after switching to
    ''' seconds.
    ''' </summary>
    Private Sub cmbExpTimeUnits_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExpTimeUnits.SelectedValueChanged
        If Me.m_bIgnoreControls Then
            Return
        End If

        Me.m_bIgnoreControls = True

        If Me.cmbExpTimeUnits.SelectedItem Is Me.cmbitmMSec And Me.m_CaptExpUnits <> CaptExpUnits.ceuMSec Then
            Me.m_CaptExpUnits = CaptExpUnits.ceuMSec
            Me.m_dExpUnitsFactor = 1
            Me.SetExpControlRange()
            Me.RefreshExpControl()
        ElseIf Me.cmbExpTimeUnits.SelectedItem Is Me.cmbitmSec And Me.m_CaptExpUnits <> CaptExpUnits.ceuSec Then
            Me.m_CaptExpUnits = CaptExpUnits.ceuSec
            Me.m_dExpUnitsFactor = 1000
            Me.SetExpControlRange()
            Me.RefreshExpControl()
        ElseIf Me.cmbExpTimeUnits.SelectedItem Is Me.cmbitmMin And Me.m_CaptExpUnits <> CaptExpUnits.ceuMin Then
            Me.m_CaptExpUnits = CaptExpUnits.ceuMin
            Me.m_dExpUnitsFactor = 60000
            Me.SetExpControlRange()
            Me.RefreshExpControl()
        End If

        Me.m_bIgnoreControls = False

    End Sub


    ''' <summary>
    ''' Shared handler for the three combos. Bit depth and resolution write the selected index as
    ''' the attribute value; binning reads the index pair from the item tag and goes through
    ''' UpdateBinValue.
    ''' </summary>
    Private Sub cmb_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbResolution.SelectedValueChanged, cmbBitDepth.SelectedValueChanged, cmbBinning.SelectedValueChanged
        Dim CaptAttrID As mcCaptAttrIDs
        Dim bSupported As Boolean = False
        Dim bTurnedOffOn As Boolean = False
        If Me.m_bIgnoreControls Then
            Exit Sub
        End If
        Me.m_bIgnoreControls = True

        If sender Is cmbBitDepth Then
            CaptAttrID = Me.m_BitDepthAttrID
            bSupported = Me.m_bBitDepthSupport
        ElseIf sender Is cmbResolution Then
            CaptAttrID = Me.m_ResAttrID
            bSupported = Me.m_bResSupport
        ElseIf sender Is cmbBinning Then
            CaptAttrID = Me.m_BinAttrID
            bSupported = Me.m_bBinSupport
        End If

        If bSupported Then
            Dim i As Integer = CType(sender, DevComponents.DotNetBar.Controls.ComboBoxEx).SelectedIndex
            ' Preview is switched through m_CaptControls around the write; the Boolean returned
            ' here is passed back in the second call once the write is done.
            bTurnedOffOn = Me.m_CaptControls.TurnPreviewOffOn(m_CaptDevice, False)
            If Not CaptAttrID = Me.m_BinAttrID Then
                If Me.m_bPreview Then
                    CType(Me.m_CaptAttrs(CaptAttrID), IMcCaptDevAttribute2).PvwValue = i
                Else
                    CType(Me.m_CaptAttrs(CaptAttrID), IMcCaptDevAttribute2).Value = i
                End If
            Else

                ' add a message to parse out from tag array
                Dim iBinx As Integer
                Dim iBiny As Integer
                ' If the tag cannot be read, both indices stay 0 and are still passed to
                ' UpdateBinValue.
                Try
                    iBinx = CType(Me.cmbBinning.SelectedItem, DevComponents.Editors.ComboItem).Tag(0)
                    iBiny = CType(Me.cmbBinning.SelectedItem, DevComponents.Editors.ComboItem).Tag(1)
                Catch ex As Exception
                End Try
                Me.UpdateBinValue(iBinx, iBiny)
            End If
            Me.m_CaptControls.TurnPreviewOffOn(m_CaptDevice, bTurnedOffOn)
        End If

        Me.m_bIgnoreControls = False

    End Sub

    ''' <summary>
    ''' The timer is restarted here and again inside UpdateExpControl when the value changed, so the
    ''' device write waits for the slider to settle.
    ''' </summary>
    Private Sub sldExpTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldExpTime.ValueChanged
        If Me.m_bIgnoreControls Then
            Return
        End If

        WaitTimer.Stop()
        WaitTimer.Start()

        UpdateExpControl(False)


    End Sub

    ''' <summary>
    ''' Has the signature of a timer event handler; pushes m_dCurExpTime to the preview or
    ''' acquisition value with attribute notifications suppressed and any error ignored, then stops
    ''' WaitTimer.
    ''' </summary>
    Public Sub ExpTimeDelayedSet(ByVal myObject As Object, ByVal myEventArgs As EventArgs)

        Me.m_bIgnoreCaptAttrEvents = True

        Try
            If Me.m_bPreview AndAlso Me.m_bIsDigital Then
                CType(Me.m_CaptAttrs(m_ExpAttrID), IMcCaptDevAttribute2).PvwValue = Me.m_dCurExpTime
            Else
                CType(Me.m_CaptAttrs(m_ExpAttrID), IMcCaptDevAttribute2).Value = Me.m_dCurExpTime
            End If
        Catch ex As Exception
        End Try

        Me.m_bIgnoreCaptAttrEvents = False

        WaitTimer.Stop()
    End Sub

    ''' <summary>
    ''' Has the signature of a timer event handler; reloads exposure from the device and ignores any
    ''' error.
    ''' </summary>
    Public Sub DynAERefresh(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        Try
            RefreshExpControl()

        Catch ex As Exception
        End Try


    End Sub


    Private Sub nudExpTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudExpTime.ValueChanged
        If Me.m_bIgnoreControls Then
            Return
        End If

        ' Converts the shown unit back to the device scale, for example 0.5 s × 1000 = 500.
        Me.m_dCurExpTime = Me.nudExpTime.Value * Me.m_dExpUnitsFactor
        WaitTimer.Stop()
        WaitTimer.Start()

        UpdateExpControl(True)

    End Sub

    ''' <summary>
    ''' The three check boxes act as one choice of lock state; only the box being checked is acted
    ''' on, and unchecking does nothing. Each choice updates m_bPreview, locks or unlocks the
    ''' attributes, rebuilds the panel for the new side and stores the state in the shared controls.
    ''' InitControls applies LockControls again from the new state.
    ''' </summary>
    Private Sub chkLocked_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAcquire.CheckedChanged, chkPreview.CheckedChanged, chkLocked.CheckedChanged
        If Me.m_bIgnoreControls Then
            Return
        End If
        Me.m_bIgnoreControls = True
        If sender Is Me.chkAcquire AndAlso Me.chkAcquire.Checked Then
            Me.chkPreview.Checked = False
            Me.chkLocked.Checked = False
            Me.m_LockState = CaptLockState.clsAcquire
            Me.btnLocked.Text = My.Resources.Resources.sCapture
            Me.m_bPreview = False
            Me.LockControls(True)

            Me.InitControls()
            Me.m_CaptControls.AcquirePreviewLock("CaptMainPanel") = CInt(m_LockState)
        ElseIf sender Is Me.chkPreview AndAlso Me.chkPreview.Checked Then
            Me.chkAcquire.Checked = False
            Me.chkLocked.Checked = False
            Me.m_LockState = CaptLockState.clsPreview
            Me.btnLocked.Text = My.Resources.Resources.sPreview
            Me.m_bPreview = True
            LockControls(True)

            Me.InitControls()
            Me.m_CaptControls.AcquirePreviewLock("CaptMainPanel") = CInt(m_LockState)
        ElseIf sender Is Me.chkLocked AndAlso Me.chkLocked.Checked Then
            Me.chkAcquire.Checked = False
            Me.chkPreview.Checked = False
            Me.m_LockState = CaptLockState.clsLocked
            Me.btnLocked.Text = My.Resources.Resources.sLocked
            Me.m_bPreview = False
            LockControls(False)

            Me.InitControls()
            Me.m_CaptControls.AcquirePreviewLock("CaptMainPanel") = CInt(m_LockState)
        End If

        Me.m_bIgnoreControls = False
    End Sub

    Private Sub btnReset_Click(sender As System.Object, e As System.EventArgs) Handles btnReset.Click
        Me.m_bIgnoreControls = True
        ' The unit is reset to milliseconds before the controls are rescaled from m_ExpRange.
        Me.m_CaptExpUnits = CaptExpUnits.ceuMSec
        Me.cmbExpTimeUnits.SelectedIndex = 0
        Me.m_dExpUnitsFactor = 1
        Me.SetExpControlRange()
        Me.m_bIgnoreControls = False
        ' Attributes are reset with m_bIgnoreCaptAttrEvents clear, so change notifications
        ' reaching CaptDevice_AttributeChanged are not suppressed. Exposure is reset both first
        ' and last.
        ResetAttr(m_ExpAttrID)
        ResetAttr(m_BinAttrID)
        ResetAttr(m_BitDepthAttrID)
        ResetAttr(m_ResAttrID)
        ResetAttr(m_AEAttrID)
        ResetAttr(m_ExpBinAdjAttrID)
        ResetAttr(m_EMGainAttrID)
        ResetAttr(m_ExpAttrID)

    End Sub

    ''' <summary>
    ''' The dynamic auto-exposure timer runs only during preview and only when the DynamicAutoExpOn
    ''' option is set.
    ''' </summary>
    Private Sub CaptDevice_BeforePreview(ByVal CaptDevice As McCaptDevice, ByVal PreviewWindow As Object, ByVal PreviewWinType As mcCaptPreviewWinType)
        If Me.m_CaptControls.CaptOption("DynamicAutoExpOn", False) Then
            DynAETimer.Start()
        End If
    End Sub

    Private Sub CaptDevice_AfterPreview(ByVal CaptDevice As McCaptDevice, ByVal PreviewWindow As Object, ByVal PreviewWinType As mcCaptPreviewWinType)
        DynAETimer.Stop()
    End Sub

    ''' <summary>
    ''' Updates the controls when the device changes an attribute that this panel shows. Some
    ''' property codes are first folded onto others; then, per attribute, 13201 (outside preview)
    ''' and 13213 (in preview) reload the value, and 13207 and 13217 reload the range. Notifications
    ''' from other devices are ignored.
    ''' </summary>
    Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As McCaptDevice, _
                             ByVal CaptAttribute As McCaptDevAttribute, _
                             ByVal PropChanged As Integer)

        If Me.m_bIgnoreCaptAttrEvents Then
            Return
        End If

        ' Example: code 13261 becomes 13213 and is then handled as a preview value change.
        If PropChanged = 13261 Then
            PropChanged = 13213
        ElseIf PropChanged = 13252 Then
            PropChanged = 13201
        ElseIf PropChanged = 13259 Then
            PropChanged = 13211
        ElseIf PropChanged = 13263 Then
            PropChanged = 13217
        ElseIf PropChanged = 13255 Then
            PropChanged = 13207
        End If

        If CaptDevice Is Me.m_CaptDevice Then
            If CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = Me.m_ExpAttrID Then
                If PropChanged = 13201 And Not Me.m_bPreview Then
                    'if preview is on and exp cange, the value doesnt change on the slider before preview is shut off and back on !!!!

                    Me.RefreshExpControl()

                ElseIf PropChanged = 13213 And Me.m_bPreview Then
                    Me.RefreshExpControl()
                ElseIf PropChanged = 13207 And Not Me.m_bPreview Then
                    Me.SetExpControlRange(Me.m_CaptAttrs(m_ExpAttrID), Me.m_bPreview)
                ElseIf PropChanged = 13217 And Me.m_bPreview Then
                    Me.SetExpControlRange(Me.m_CaptAttrs(m_ExpAttrID), Me.m_bPreview)
                End If

            ElseIf CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = Me.m_BinAttrID Then
                ' Binning notifications caused by UpdateBinValue's own write are dropped here.
                If Me.m_bIgnoreCaptBinAttrEvents Then
                    Exit Sub
                End If
                If PropChanged = 13201 And Not Me.m_bPreview Then
                    Me.RefreshBinControl()
                ElseIf PropChanged = 13213 And Me.m_bPreview Then
                    Me.RefreshBinControl()
                ElseIf PropChanged = 13207 And Not Me.m_bPreview Then
                    Me.SetBinControlRange(Me.m_CaptAttrs(m_BinAttrID), Me.m_bPreview)
                ElseIf PropChanged = 13217 And Me.m_bPreview Then
                    Me.SetBinControlRange(Me.m_CaptAttrs(m_BinAttrID), Me.m_bPreview)
                End If

            ElseIf CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = Me.m_BitDepthAttrID Then
                If PropChanged = 13201 And Not Me.m_bPreview Then
                    Me.RefreshBitDepthControl()
                ElseIf PropChanged = 13213 And Me.m_bPreview Then
                    Me.RefreshBitDepthControl()
                ElseIf PropChanged = 13207 And Not Me.m_bPreview Then
                    Me.SetBitDepthControlRange(Me.m_CaptAttrs(m_BitDepthAttrID), Me.m_bPreview)
                ElseIf PropChanged = 13217 And Me.m_bPreview Then
                    Me.SetBitDepthControlRange(Me.m_CaptAttrs(m_BitDepthAttrID), Me.m_bPreview)
                End If
            ElseIf CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = Me.m_ResAttrID Then
                If PropChanged = 13201 And Not Me.m_bPreview Then
                    Me.RefreshResolutionControl()
                ElseIf PropChanged = 13213 And Me.m_bPreview Then
                    Me.RefreshResolutionControl()
                ElseIf PropChanged = 13207 And Not Me.m_bPreview Then
                    Me.SetResControlRange(Me.m_CaptAttrs(m_ResAttrID), Me.m_bPreview)
                ElseIf PropChanged = 13217 And Me.m_bPreview Then
                    Me.SetResControlRange(Me.m_CaptAttrs(m_ResAttrID), Me.m_bPreview)
                End If


            ElseIf CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = Me.m_ExpBinAdjAttrID Then

                ' Setting Checked here raises the check box event, which writes the same value
                ' back, because m_bIgnoreControls is not raised.
                If PropChanged = 13201 And Not Me.m_bPreview Then
                    Me.chkBinAdjust.Checked = Not (CType(CaptAttribute, IMcCaptDevAttribute2).Value = 0)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Device exposure to spin-box units, for example 2500 / 1000 = 2.5 with seconds.
    ''' </summary>
    Private Function ConvertExpTimeToSpin(ByVal dExposure As Double) As Double
        Return dExposure / Me.m_dExpUnitsFactor
    End Function

    Private Function ConvertExpTimeFromSpin(ByVal dExposure As Double) As Double
        Return dExposure * Me.m_dExpUnitsFactor
    End Function

    ''' <summary>
    ''' Slider position for an exposure, through ConvertScrollExpTime.
    ''' </summary>
    Private Function ConvertExpTimeToSlider(ByVal dExposure As Double, ByVal iPrecision As Integer) As Integer
        Dim iScrollExpTime As Integer
        ConvertScrollExpTime(dExposure, iScrollExpTime, iPrecision, True)
        Return iScrollExpTime
    End Function

    Private Function ConvertExpTimeFromSlider(ByVal iScrollExpTime As Integer, ByVal iPrecision As Integer) As Double
        Dim dExposure As Double
        ConvertScrollExpTime(dExposure, iScrollExpTime, iPrecision, False)
        Return dExposure
    End Function

    ''' <summary>
    ''' The slider position is round(1000 × log10 of the exposure). Example: 100 ms gives 2000, and
    ''' 2001 maps back to 10^2.001 ≈ 100.231 when rounded to 3 decimals. A zero exposure, which has
    ''' no logarithm, maps to 10^-precision, so -3000 at precision 3.
    ''' </summary>
    Private Sub ConvertScrollExpTime(ByRef dExposure As Double, ByRef iScrollExpTime As Integer, ByVal iPrecision As Integer, ByVal bToScroll As Boolean)
        Dim dd As Double
        Dim dScrollFact As Double = 1000

        If bToScroll Then
            If dExposure <> 0 Then
                dd = Math.Log10(dExposure)
                dd = dd * dScrollFact
                iScrollExpTime = CInt(dd)
            Else
                Dim divider As Double
                If iPrecision > 0 Then
                    divider = 10 ^ iPrecision
                Else
                    divider = 1
                End If
                dd = 1 / divider
                dd = Math.Log10(dd)
                dd = dd * dScrollFact
                iScrollExpTime = CInt(dd)
            End If
        Else
            Dim rounded As Double
            dd = 10 ^ (iScrollExpTime / dScrollFact)
            ' With precision 0 no rounding is applied to the exposure.
            If iPrecision > 0 Then
                Dim divider As Double = 10 ^ iPrecision
                Dim d As Double = dd * divider
                rounded = Math.Round(d)
                dd = rounded / divider
            End If
            dExposure = dd
        End If
    End Sub

    ''' <summary>
    ''' Turns a pair of bin factors into attribute indices using the acquisition-side flags, table
    ''' and limits. Flag 4: indices are looked up in the table, starting from the minimum indices if
    ''' nothing matches, and the last match wins. Flag 2: indices are log2 of the factors, so 8
    ''' gives 3. Otherwise indices equal factors. The results go into the elements of BinAttrVal.
    ''' </summary>
    Private Sub ConvertBinValues(ByVal BinValue() As Integer, ByRef BinAttrVal() As Integer)
        Dim AttrFlags As mcCaptAttRangeFlags
        Dim vTable As Object
        Dim av As Object
        Dim bv As Object
        Dim l1, l2 As Integer

        AttrFlags = CType(Me.m_CaptAttrs(Me.m_BinAttrID), IMcCaptDevAttribute2).Flags
        vTable = CType(Me.m_CaptAttrs(Me.m_BinAttrID), IMcCaptDevAttribute2).TableValue
        av = CType(Me.m_CaptAttrs(Me.m_BinAttrID), IMcCaptDevAttribute2).Min
        bv = CType(Me.m_CaptAttrs(Me.m_BinAttrID), IMcCaptDevAttribute2).Max

        If CBool(AttrFlags And 4) Then
            BinAttrVal(0) = av(0)
            BinAttrVal(1) = av(1)
            ' With flag 1 one table row serves both axes, so X and Y get the same index, matched
            ' on the X factor only.
            If CBool(AttrFlags And 1) Then
                For l1 = av(0) To bv(0)
                    If vTable(0, l1) = BinValue(0) Then
                        BinAttrVal(0) = l1
                        BinAttrVal(1) = l1
                    End If
                Next l1
            Else
                For l1 = av(0) To bv(0)
                    For l2 = av(1) To bv(1)
                        If vTable(0, l1) = BinValue(0) And vTable(1, l2) = BinValue(1) Then
                            BinAttrVal(0) = l1
                            BinAttrVal(1) = l2
                        End If
                    Next l2
                Next l1
            End If
        ElseIf CBool(AttrFlags And 2) Then
            BinAttrVal(0) = CInt(Math.Log10(BinValue(0)) / Math.Log10(2))
            BinAttrVal(1) = CInt(Math.Log10(BinValue(1)) / Math.Log10(2))
        Else
            BinAttrVal(0) = BinValue(0)
            BinAttrVal(1) = BinValue(1)
        End If

    End Sub

    ''' <summary>
    ''' Returns the text after the first " - " in the key, for example "A - B" gives "B", or Nothing
    ''' when the separator is absent.
    ''' </summary>
    Private Function GetCameraName(ByVal sControlKey As String) As String
        Dim CameraName As String = Nothing
        If sControlKey.Contains(" - ") Then
            CameraName = sControlKey.Substring(sControlKey.IndexOf(" - ") + 3)
        End If
        Return CameraName

    End Function

    ''' <summary>
    ''' Restores the preview default (when the attribute supports preview) and the acquisition
    ''' default of one supported attribute.
    ''' </summary>
    Private Sub ResetAttr(ByVal AttrID As mcCaptAttrIDs)
        If AttrID < 0 Then Exit Sub ' by default Signal the No attribute value

        If m_CaptAttrs.IsSupported(AttrID) = 1 Then
            With CType(m_CaptAttrs(AttrID), IMcCaptDevAttribute2)
                If .SupportPvw Then
                    .PvwValue = .PvwDefault
                End If
                .Value = .Default
            End With

        End If

    End Sub

    ''' <summary>
    ''' Clamps an exposure to m_ExpRange; slider positions converted back can fall just outside it.
    ''' </summary>
    Private Function GetValidExpTime(ByVal dExpTime As Double) As Double
        'exp time in units
        If dExpTime < m_ExpRange.min Then
            Return m_ExpRange.min
        ElseIf dExpTime > m_ExpRange.max Then
            Return m_ExpRange.max
        End If
        Return dExpTime
    End Function

    ''' <summary>
    ''' Sets the exposure from the dynamic auto-exposure attribute divided by the binning area.
    ''' Example: 400 with 2 x 2 binning gives 100. When the binnings of acquisition and preview
    ''' differ, the exposure attribute is first unlocked, and it is written only when the result
    ''' differs from the current acquisition exposure.
    ''' </summary>
    Private Sub CalculateExpFromDynamic()
        Dim bi() As Integer = {0, 0}
        Dim biPV() As Integer = {0, 0}
        Dim attr As McCaptDevAttribute
        Dim pv As McCaptDevAttribute
        Dim dynExp As Integer
        Dim pvExp As Double

        Dim CurExp As Double = 0 'in ms
        Dim OldExp As Double = 0 'in ms


        ' The last argument selects the binning read from the shared controls: False for
        ' acquisition, True for preview.
        m_CaptControls.GetBinningValue(m_CaptDevice, bi, False)
        m_CaptControls.GetBinningValue(m_CaptDevice, biPV, True)


        CurExp = GetExposureValue(False)
        OldExp = GetExposureValue(True)


        ' attention, ceci et dynExp
        '        creera une boucle infinie
        '        donc on change pas aux attrs
        '        si binning a pas changé

        If m_CaptAttrs.IsSupported(m_DAEAttrID) Then
            attr = m_CaptAttrs(m_DAEAttrID)
            dynExp = CInt(attr.Value)

            If bi(0) > 0 AndAlso bi(1) > 0 Then
                ' A non-positive binning axis leaves the dynamic value undivided.
                pvExp = dynExp / (bi(1) * bi(0))
            Else
                pvExp = dynExp
            End If

            pv = m_CaptAttrs(m_ExpAttrID)
            If bi(0) <> biPV(0) OrElse bi(1) <> biPV(1) Then
                If pv IsNot Nothing Then
                    If pv.Lock Then
                        pv.Lock = False
                    End If
                End If
            End If
            If pvExp <> CurExp Then
                pv.Value = pvExp
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reads the exposure from the preview side only when asked and the attribute supports preview,
    ''' otherwise from the acquisition side; returns 0 when the exposure attribute is unsupported.
    ''' </summary>
    Private Function GetExposureValue(Optional ByRef bPreview As Object = False) As Double
        Dim vVal As Object
        Dim result As Double = 0
        If m_CaptAttrs.IsSupported(Me.m_ExpAttrID) Then
            Dim attr As McCaptDevAttribute
            attr = m_CaptAttrs(Me.m_ExpAttrID)
            If bPreview AndAlso CType(attr, IMcCaptDevAttribute2).SupportPvw Then
                vVal = CType(attr, IMcCaptDevAttribute2).PvwValue
            Else
                vVal = CType(attr, IMcCaptDevAttribute2).Value
            End If
            result = CDbl(vVal)
        End If
        Return result

    End Function
#End Region

End Class
