' Edits the options of the capture date/time stamp overlay: enable flag, display format, font,
' style, colour, size mode, size and corner position. Init stores the application and
' capture-controls objects, loads the format list, fills the controls from the stored values and
' then publishes once. Most control handlers write their change into the capture-controls values
' read with a False argument and then call PublishDateTimeOptions. That method copies every value
' into the "Capture"/"ActiveOverlay" settings group and raises OptionsChanged. Reset copies the
' values read with a True argument over the False ones, reloads the controls and publishes.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Addins.Capture.Utils

Imports DevComponents.DotNetBar
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Application.Interop

Partial Public Class ctlDateTimeOptions
    Inherits CaptureSubPanel

    ''' <summary>
    ''' Format strings taken from the capture controls in Init; the list ends at the first entry
    ''' equal to "0", and SelectedDateTimeFormat is an index into it.
    ''' </summary>
    Dim m_DateTimeFormats() As String
    Dim m_CaptControls As McAddInCaptureControls
    Dim m_App As McApplication
    ''' <summary>
    ''' While True, PublishDateTimeOptions does nothing, so control events raised while Init fills
    ''' the controls do not write settings.
    ''' </summary>
    Private m_bInitializing

    Public Sub New()


        ' This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Init must run before any handler, because every handler uses m_CaptControls and publishing
    ''' uses m_App. It returns False without storing anything when there is no capture device.
    ''' </summary>
    Public Function Init(ByVal mcApplication As McApplication, _
                                ByVal mcCaptureAddIn As McAddInCaptureControls, _
                                ByVal mcCaptDevice As McCaptDevice, _
                                ByVal bPreview As Boolean) As Boolean
        If mcCaptDevice Is Nothing Then Return False

        ' Both objects must be stored before InitControls, which reads every value from
        ' m_CaptControls.
        m_bInitializing = True
        m_App = mcApplication
        m_CaptControls = mcCaptureAddIn

        m_DateTimeFormats = m_CaptControls.DateTimeFormats
        InitControls()
        m_bInitializing = False
        ' Publishing runs once after the flag is cleared, so the settings group matches the
        ' controls in a single pass.
        PublishDateTimeOptions()
        Return True
    End Function

    ''' <summary>
    ''' Reloads every control from the stored values. The flag is not set here, so control events
    ''' raised during the reload can publish.
    ''' </summary>
    Public Overrides Sub Refresh()
        InitControls()
        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' Each control is set from the capture-controls value read with False, and each gets its
    ''' tooltip. The order matters for the size spinner: the auto-size check decides which stored
    ''' size and which range it shows.
    ''' </summary>
    Private Sub InitControls()
        chkEnableDateTime.Checked = m_CaptControls.CaptOption("DateTimeStamp", False)
        SetSuperToolTip(chkEnableDateTime, My.Resources.SuperToolTips.sEnableDateTime, Nothing, _
            My.Resources.SuperToolTips.sEnableDateTimeInfo, Nothing)
        InitDateTimeList()
        SetSuperToolTip(ItemPanelDateTimeFormats, My.Resources.SuperToolTips.sAvailableFormats, Nothing, _
            My.Resources.SuperToolTips.sAvailableFormatsInfo, Nothing)
        Call cmbFont.Items.Clear()
        cmbFont.LoadFonts()
        'combo size as drop down list should be the same as combo box value
        cmbFont.DropDownWidth = cmbFont.Width
        ' FindStringExact returns -1 when the stored font name is not in the loaded list, which
        ' leaves no font selected.
        cmbFont.SelectedIndex = cmbFont.FindStringExact(m_CaptControls.DateTimeFontName(False))
        SetSuperToolTip(cmbFont, My.Resources.SuperToolTips.sDateTimeStampFont, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampFontInfo, Nothing)

        btnBold.Checked = m_CaptControls.CaptOption("DateTimeFontBold", False)
        SetSuperToolTip(btnBold, My.Resources.SuperToolTips.sDateTimeStampBold, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampBoldInfo, Nothing)

        btnItalic.Checked = m_CaptControls.CaptOption("DateTimeFontItalic", False)
        SetSuperToolTip(btnItalic, My.Resources.SuperToolTips.sDateTimeStampItalic, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampItalicInfo, Nothing)

        ' The colour is stored as an OLE colour integer; FromOle turns it into a Color for the
        ' picker, and btnTextColor_SelectedColorChanged converts it back with ToOle.
        btnTextColor.SelectedColor = _
            System.Drawing.ColorTranslator.FromOle(m_CaptControls.DateTimeTextColor(False))
        SetSuperToolTip(btnTextColor, My.Resources.SuperToolTips.sDateTimeStampColor, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampColorInfo, Nothing)

        btnFontAutoSize.Checked = m_CaptControls.CaptOption("DateTimeAutoTextSize", False)
        ' Auto mode shows the auto size with one decimal in 0.1 to 30; pixel mode shows the pixel
        ' size as a whole number in 1 to 100, with the button caption copied from the chosen menu
        ' item.
        If btnFontAutoSize.Checked Then
            fpFontSize.Value = m_CaptControls.DateTimeAutoTextSize(False)
            btnFontSize.Text = btnFontAutoSize.Text

            fpFontSize.DecimalPlaces = 1
            fpFontSize.Minimum = 0.1
            fpFontSize.Maximum = 30
        Else
            fpFontSize.Value = m_CaptControls.DateTimeTextSize(False)
            btnFontSize.Text = btnItemFontPixelSize.Text

            fpFontSize.DecimalPlaces = 0
            fpFontSize.Minimum = 1
            fpFontSize.Maximum = 100
        End If
        SetSuperToolTip(btnFontSize, My.Resources.SuperToolTips.sDateTimeStampFontSizeUnits, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampFontSizeUnitsInfo, Nothing)
        SetSuperToolTip(fpFontSize, My.Resources.SuperToolTips.sDateTimeStampFontSize, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampFontSizeInfo, Nothing)

        ' Exactly one of the four corner buttons ends up checked when the stored position matches
        ' one of the four enum values.
        pos1.Checked = (m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspTopLeft)
        SetSuperToolTip(pos1, My.Resources.SuperToolTips.sDateTimeStampPositionTL, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampPositionTLInfo, Nothing)
        pos2.Checked = (m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspTopRight)
        SetSuperToolTip(pos2, My.Resources.SuperToolTips.sDateTimeStampPositionTR, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampPositionTRInfo, Nothing)
        pos3.Checked = (m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspBottomLeft)
        SetSuperToolTip(pos3, My.Resources.SuperToolTips.sDateTimeStampPositionBL, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampPositionBLInfo, Nothing)
        pos4.Checked = (m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspBottomRight)
        SetSuperToolTip(pos4, My.Resources.SuperToolTips.sDateTimeStampPositionBR, Nothing, _
            My.Resources.SuperToolTips.sDateTimeStampPositionBRInfo, Nothing)

        SetSuperToolTip(btnReset, My.Resources.SuperToolTips.sResetDefault, Nothing, _
            My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)
    End Sub

    Public Event OptionsChanged()


    ''' <summary>
    ''' Every option is re-read from m_CaptControls rather than from the controls, so the settings
    ''' reflect what the handlers stored.
    ''' </summary>
    Private Sub PublishDateTimeOptions()
        If Not m_bInitializing Then

            m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_FontName", m_CaptControls.DateTimeFontName(False))
            m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_FontBold", m_CaptControls.CaptOption("DateTimeFontBold", False))
            m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_FontItalic", m_CaptControls.CaptOption("DateTimeFontItalic", False))
            m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_TextColor", m_CaptControls.DateTimeTextColor(False))
            m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_DateTimeAutoText", m_CaptControls.CaptOption("DateTimeAutoTextSize", False))
            m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_DateTimeAutoTextSize", m_CaptControls.DateTimeAutoTextSize(False))
            m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_DateTimeTextSize", m_CaptControls.DateTimeTextSize(False))
            Dim idx%
            Dim val$ = "TL"
            ' The position enum is written as a two-letter code; a value matching none of the four
            ' cases keeps the default "TL".
            Select Case m_CaptControls.DateTimeTextPosition(False)
                Case CaptDateTimeStampPos.cdtspTopLeft : val = "TL"
                Case CaptDateTimeStampPos.cdtspTopRight : val = "TR"
                Case CaptDateTimeStampPos.cdtspBottomLeft : val = "BL"
                Case CaptDateTimeStampPos.cdtspBottomRight : val = "BR"
            End Select
            m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_DateTimeTextPosition", val)

            Dim xVal$ = "H:mm:ss"
            ' The settings store the format string itself, not its index. For example, a stored
            ' index of 2 writes m_DateTimeFormats(2).
            idx = m_CaptControls.SelectedDateTimeFormat(False)
            xVal$ = m_DateTimeFormats(idx)
            m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_DateTimeTextFormat", xVal)

            PublishUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Listeners of OptionsChanged are notified only after all the settings above have been
    ''' written.
    ''' </summary>
    Private Sub PublishUpdate()
        RaiseEvent OptionsChanged()
        m_CaptControls.CaptOption("DateTimeFontBold", False) = btnBold.Checked
    End Sub

    ''' <summary>
    ''' Fills the format panel with one entry per format, each showing the current time in that
    ''' format, then checks and scrolls to the stored selection.
    ''' </summary>
    Private Sub InitDateTimeList()
        Dim idx% = 0
        Dim strItem$
        Dim nSelected% = 0
        nSelected = m_CaptControls.SelectedDateTimeFormat(False)
        ItemPanelDateTimeFormats.Items.Clear()
        ' The loop ends at the first entry equal to "0"; that entry is not shown, so panel item
        ' indexes line up with m_DateTimeFormats indexes.
        Do While m_DateTimeFormats(idx) <> "0"
            ' The "u" and "r" specifiers do not convert the time to UTC themselves, so the time is
            ' converted first and these previews show UTC instead of local time.
            If m_DateTimeFormats(idx) = "u" OrElse m_DateTimeFormats(idx) = "r" Then
                strItem = Now.ToUniversalTime.ToString(m_DateTimeFormats(idx))
            Else
                strItem = Now.ToString(m_DateTimeFormats(idx))
            End If
            Dim panelItem As DevComponents.DotNetBar.BaseItem = ItemPanelDateTimeFormats.AddItem(strItem)
            idx += 1
        Loop
        ' The stored index must point at an existing panel item; it is checked directly, not
        ' through a click, so no click handler runs.
        CType(ItemPanelDateTimeFormats.Items.Item(nSelected), ButtonItem).Checked = True
        ItemPanelDateTimeFormats.AutoScroll = True
        'force move to selected item
        ItemPanelDateTimeFormats.AutoScrollPosition = New Point(0, 22 * nSelected)
        ItemPanelDateTimeFormats.Invalidate()
        ItemPanelDateTimeFormats.Update()

        ' Requires this panel to sit two levels below a McCapturePanel, whose group caption is set
        ' here.
        CType(Me.Parent.Parent, McCapturePanel).bxDateTimeOptions.Text = My.Resources.sDateTimeStampOptions
    End Sub

    Private Sub ItemPanelDateTimeFormats_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles ItemPanelDateTimeFormats.ItemClick

        ' Only the first selected item is used; its position in the panel is the format index that
        ' gets stored.
        Dim list As List(Of BaseItem) = ItemPanelDateTimeFormats.SelectedItems()
        Dim Idx% = ItemPanelDateTimeFormats.Items.IndexOf(list(0))
        m_CaptControls.SelectedDateTimeFormat(False) = Idx
        PublishDateTimeOptions()
    End Sub

    Private Sub btnFontAutoSize_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnFontAutoSize.Click, btnFontSize.Click, btnItemFontPixelSize.Click

        SaveTextSize()
    End Sub

    ''' <summary>
    ''' Switches between auto and pixel size. Before the toggle, the spinner held the size of the
    ''' old mode, so that value is saved to the old mode's size. The spinner then loads the new
    ''' mode's stored size and range.
    ''' </summary>
    Private Sub btnFontSize_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnItemFontPixelSize.Click, btnFontSize.Click, btnFontAutoSize.Click

        btnFontAutoSize.Checked = Not btnFontAutoSize.Checked
        If Not btnFontAutoSize.Checked Then
            m_CaptControls.DateTimeAutoTextSize(False) = fpFontSize.Value
        Else
            m_CaptControls.DateTimeTextSize(False) = fpFontSize.Value
        End If


        ' The pixel-size menu item is always checked opposite to the auto-size button.
        btnItemFontPixelSize.Checked = Not btnFontAutoSize.Checked
        If btnFontAutoSize.Checked Then
            fpFontSize.Value = m_CaptControls.DateTimeAutoTextSize(False)
            btnFontSize.Text = btnFontAutoSize.Text

            fpFontSize.DecimalPlaces = 1
            fpFontSize.Minimum = 0.1
            fpFontSize.Maximum = 30
        Else
            fpFontSize.Value = m_CaptControls.DateTimeTextSize(False)
            btnFontSize.Text = btnItemFontPixelSize.Text

            fpFontSize.DecimalPlaces = 0
            fpFontSize.Minimum = 1
            fpFontSize.Maximum = 100
        End If
        SaveTextSize()
    End Sub

    Private Sub btnTextColor_SelectedColorChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles btnTextColor.SelectedColorChanged
        ' Converted back to the OLE integer form that InitControls reads with FromOle.
        m_CaptControls.DateTimeTextColor(False) = _
        System.Drawing.ColorTranslator.ToOle(btnTextColor.SelectedColor)
        PublishDateTimeOptions()
    End Sub

    Private Sub cmbFont_SelectedIndexChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles cmbFont.SelectedIndexChanged

        ' The name is written only when it differs; publishing still follows either way.
        If m_CaptControls.DateTimeFontName(False) <> cmbFont.SelectedItem.text Then
            m_CaptControls.DateTimeFontName(False) = cmbFont.SelectedItem.text
        End If
        PublishDateTimeOptions()
    End Sub

    Private Sub cmbFont_SizeChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles cmbFont.SizeChanged

        'combo size as drop down list should be the same as combo box value
        cmbFont.DropDownWidth = cmbFont.Width
    End Sub

    Private Sub chkEnableDateTime_CheckedChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles chkEnableDateTime.CheckedChanged

        ' Only the stored flag changes here; no publish follows.
        m_CaptControls.CaptOption("DateTimeStamp", False) = chkEnableDateTime.Checked

    End Sub

    ''' <summary>
    ''' First brings the stored auto-size flag in line with the button, then stores the spinner
    ''' value into the size that this flag selects. For example, with auto on and the spinner at
    ''' 2.5, only DateTimeAutoTextSize becomes 2.5. It then publishes.
    ''' </summary>
    Public Sub SaveTextSize()
        If m_CaptControls.CaptOption("DateTimeAutoTextSize", False) <> btnFontAutoSize.Checked Then
            m_CaptControls.CaptOption("DateTimeAutoTextSize", False) = btnFontAutoSize.Checked
        End If

        If Not m_CaptControls.CaptOption("DateTimeAutoTextSize", False) Then
            If m_CaptControls.DateTimeTextSize(False) <> fpFontSize.Value Then
                m_CaptControls.DateTimeTextSize(False) = fpFontSize.Value
            End If
        Else
            If m_CaptControls.DateTimeAutoTextSize(False) <> fpFontSize.Value Then
                m_CaptControls.DateTimeAutoTextSize(False) = fpFontSize.Value
            End If
        End If
        PublishDateTimeOptions()
    End Sub

    ''' <summary>
    ''' Every spinner change is saved at once. Under Init the publish is suppressed, but the stored
    ''' size is still written.
    ''' </summary>
    Private Sub fpFontSize_ValueChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles fpFontSize.ValueChanged
        SaveTextSize()
    End Sub

    Private Sub btnBold_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnBold.Click

        m_CaptControls.CaptOption("DateTimeFontBold", False) = btnBold.Checked
        PublishDateTimeOptions()
    End Sub

    Private Sub btnItalic_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnItalic.Click

        m_CaptControls.CaptOption("DateTimeFontItalic", False) = btnItalic.Checked
        PublishDateTimeOptions()
    End Sub

    ''' <summary>
    ''' Each corner handler stores its position and lets updatePos sync the four buttons and
    ''' publish.
    ''' </summary>
    Private Sub pos1_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles pos1.Click

        m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspTopLeft
        updatePos()
    End Sub
    Private Sub pos2_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles pos2.Click

        m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspTopRight
        updatePos()
    End Sub

    Private Sub pos3_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles pos3.Click

        m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspBottomLeft
        updatePos()
    End Sub
    Private Sub pos4_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles pos4.Click

        m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspBottomRight
        updatePos()
    End Sub

    ''' <summary>
    ''' Re-derives the checked buttons from the stored position, then rebuilds the position from
    ''' those buttons. If no button is checked, the nested IIf falls through to bottom-right, which
    ''' is then stored.
    ''' </summary>
    Private Sub updatePos()
        pos1.Checked = (m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspTopLeft)
        pos2.Checked = (m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspTopRight)
        pos3.Checked = (m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspBottomLeft)
        pos4.Checked = (m_CaptControls.DateTimeTextPosition(False) = CaptDateTimeStampPos.cdtspBottomRight)
        ' IIf evaluates all its arguments and returns Object, which is converted to the enum here.
        Dim val As CaptDateTimeStampPos = _
                IIf(pos1.Checked, CaptDateTimeStampPos.cdtspTopLeft, _
                    IIf(pos2.Checked, CaptDateTimeStampPos.cdtspTopRight, _
                        IIf(pos3.Checked, CaptDateTimeStampPos.cdtspBottomLeft, _
                            CaptDateTimeStampPos.cdtspBottomRight)))
        If m_CaptControls.DateTimeTextPosition(False) <> val Then
            m_CaptControls.DateTimeTextPosition(False) = val
        End If
        PublishDateTimeOptions()
    End Sub

    ''' <summary>
    ''' Copies each value read with True over the one read with False, option by option, then
    ''' reloads the controls and publishes. The reload can raise control events that also publish.
    ''' </summary>
    Private Sub btnReset_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnReset.Click

        m_CaptControls.CaptOption("DateTimeStamp", False) = _
            m_CaptControls.CaptOption("DateTimeStamp", True)
        m_CaptControls.SelectedDateTimeFormat(False) = _
            m_CaptControls.SelectedDateTimeFormat(True)
        m_CaptControls.DateTimeTextSize(False) = _
            m_CaptControls.DateTimeTextSize(True)
        m_CaptControls.DateTimeFontName(False) = _
            m_CaptControls.DateTimeFontName(True)
        m_CaptControls.CaptOption("DateTimeFontBold", False) = _
            m_CaptControls.CaptOption("DateTimeFontBold", True)
        m_CaptControls.CaptOption("DateTimeFontItalic", False) = _
            m_CaptControls.CaptOption("DateTimeFontItalic", True)
        m_CaptControls.DateTimeTextColor(False) = _
            m_CaptControls.DateTimeTextColor(True)
        m_CaptControls.CaptOption("DateTimeAutoTextSize", False) = _
            m_CaptControls.CaptOption("DateTimeAutoTextSize", True)
        m_CaptControls.DateTimeTextPosition(False) = _
            m_CaptControls.DateTimeTextPosition(True)
        m_CaptControls.DateTimeAutoTextSize(False) = _
            m_CaptControls.DateTimeAutoTextSize(True)
        ' Reloads the controls first, so the spinner range and the button states match the
        ' restored values before the final publish.
        InitControls()
        PublishDateTimeOptions()
    End Sub

End Class
