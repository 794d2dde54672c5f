' Keeps a panel of combo boxes, check boxes, numeric boxes and an image path field in two-way sync
' with capture device attributes held in m_CaptAttrs. Each control's Tag holds the ID of the
' attribute it edits. Its change handler writes the new value, and if that write throws, it
' restores the control from the attribute's current value and shows the exception message. Device
' notifications go the other way through CaptDevice_AttributeChanged, which refreshes the matching
' control. m_bIgnoreControlEvents is raised whenever code sets a control, so the control handlers
' do not write back, and m_bIgnoreCaptAttrEvents drops device notifications.
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Microscopy.Info
Imports DevComponents.DotNetBar
Imports QuavoFen.Addins.SCalibration
Imports DevComponents.DotNetBar.Controls

Partial Public Class ctlCaptCustom
	Inherits CaptureSubPanel

#Region "Private Data"
#End Region


#Region "Control Management"
	Private Sub ComboBoxExControl_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If (m_bIgnoreControlEvents) Then
			Exit Sub
		End If
		Dim cmbControl As ComboBoxEx = sender
		Dim AttrID As mcCaptAttrIDs = cmbControl.Tag
		' The list index plus Min is written as the value, so item order must match the device's
		' value order. An empty selection writes -1.
		Dim iValue As Integer = cmbControl.SelectedIndex
		Try
			' For example, with Min 1 and SelectedIndex 2, the value written is 3.
			If iValue >= 0 Then iValue += CInt(m_CaptAttrs(AttrID).Min)
			m_CaptAttrs(AttrID).Value = iValue
		Catch Ex As Exception
			' The flag is raised before the rollback, so setting SelectedIndex does not re-enter
			' this handler and write again. Finally clears it even if the rollback throws, and the
			' message is shown only after that.
			m_bIgnoreControlEvents = True
			Try
				cmbControl.SelectedIndex = CInt(m_CaptAttrs(AttrID).Value - m_CaptAttrs(AttrID).Min)
			Finally
				m_bIgnoreControlEvents = False
			End Try
			System.Windows.Forms.MessageBox.Show(Ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Writes 1 for checked and 0 for unchecked to the attribute named by the check box's Tag.
	''' </summary>
	Private Sub CheckBoxXControl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If (m_bIgnoreControlEvents) Then
			Exit Sub
		End If
		Dim cbx As CheckBoxX = sender
		Dim AttrID As mcCaptAttrIDs = cbx.Tag
		Dim iValue As Integer
		If cbx.Checked Then
			iValue = 1
		Else
			iValue = 0
		End If
		Try
			m_CaptAttrs(AttrID).Value = iValue
		Catch Ex As Exception
			m_bIgnoreControlEvents = True
			Try
				' Any nonzero device value shows as checked, not only 1.
				cbx.Checked = (m_CaptAttrs(AttrID).Value <> 0)
			Finally
				m_bIgnoreControlEvents = False
			End Try
			System.Windows.Forms.MessageBox.Show(Ex.Message)
		End Try
	End Sub

	''' <summary>
	''' The numeric value is written as is, with no Min offset, unlike the combo box handler.
	''' </summary>
	Private Sub McNumericUpDownForm_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If (m_bIgnoreControlEvents) Then
			Exit Sub
		End If
		Dim nud As Controls.Common.Vb.McNumericUpDownForm = sender
		Dim AttrID As mcCaptAttrIDs = nud.Tag
		Try
			m_CaptAttrs(AttrID).Value = nud.Value
		Catch Ex As Exception
			m_bIgnoreControlEvents = True
			Try
				nud.Value = m_CaptAttrs(AttrID).Value
			Finally
				m_bIgnoreControlEvents = False
			End Try
			System.Windows.Forms.MessageBox.Show(Ex.Message)
		End Try
	End Sub
	Private Sub ImageFilePathButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
	 Handles ImageFilePathButton.Click
		Dim sPath() As String

		' Only the first returned path is used. A null array or a null or empty first entry leaves
		' both the control and the attribute unchanged.
		sPath = GetImageFilePath("", "", False)
		If (Not sPath Is Nothing AndAlso sPath(0) IsNot Nothing) Then
			If sPath(0) <> "" Then
				ImageFilePathControl.Text = sPath(0)
				SetSuperToolTip(ImageFilePathControl,
			My.Resources.SuperToolTips.sSimImageFile,
			Nothing, ImageFilePathControl.Text, Nothing)
				' The text and tooltip are updated before the attribute is written.
				m_CaptAttrs(m_ImageFilePathAttrID).Value = sPath(0)
			End If
		End If
	End Sub
#End Region

#Region "Capture Device Event Handling"
	''' <summary>
	''' Refreshes controls from device-side changes. Only notifications from m_CaptDevice whose
	''' code, after remapping, is 13201 are acted on; all others fall through.
	''' </summary>
	Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As McCaptDevice, ByVal CaptAttribute As McCaptDevAttribute, ByVal PropChanged As Integer)
		If (m_bIgnoreCaptAttrEvents) Then
			Exit Sub
		End If
		'Fix some wacky enumeration values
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
		If CaptDevice Is m_CaptDevice Then
			Select Case PropChanged
				Case 13201
					' The flag stays raised while each control is set, so the control handlers
					' ignore these changes and do not write the value back.
					m_bIgnoreControlEvents = True
					' Each value is read again from m_CaptAttrs rather than from CaptAttribute. If
					' two ID fields held the same value, only the first matching Case would run.
					Select Case CaptAttribute.AttrID
						Case m_ReadOutPortAttrID
							' The device value less Min is used as the index, so it must lie
							' within the combo box's item range.
							ReadOutPortControl.SelectedIndex = CInt(m_CaptAttrs(m_ReadOutPortAttrID).Value - m_CaptAttrs(m_ReadOutPortAttrID).Min)
						Case m_SpeedTableAttrID
							SpeedTableControl.SelectedIndex = CInt(m_CaptAttrs(m_SpeedTableAttrID).Value - m_CaptAttrs(m_SpeedTableAttrID).Min)
						Case m_PModeAttrID
							PModeControl.SelectedIndex = CInt(m_CaptAttrs(m_PModeAttrID).Value - m_CaptAttrs(m_PModeAttrID).Min)
						Case m_ClearModeAttrID
							ClearModeControl.SelectedIndex = CInt(m_CaptAttrs(m_ClearModeAttrID).Value - m_CaptAttrs(m_ClearModeAttrID).Min)
						Case m_ShutterModeAttrID
							ShutterModeControl.SelectedIndex = CInt(m_CaptAttrs(m_ShutterModeAttrID).Value - m_CaptAttrs(m_ShutterModeAttrID).Min)
						Case m_ShutterStateAttrID
							ShutterStateControl.SelectedIndex = CInt(m_CaptAttrs(m_ShutterStateAttrID).Value - m_CaptAttrs(m_ShutterStateAttrID).Min)
						Case m_ReadoutSpeedAttrID
							ReadoutSpeedControl.SelectedIndex = CInt(m_CaptAttrs(m_ReadoutSpeedAttrID).Value - m_CaptAttrs(m_ReadoutSpeedAttrID).Min)
						Case m_CoolerAttrID
							' Check boxes show any nonzero value as checked.
							CoolerControl.Checked = (m_CaptAttrs(m_CoolerAttrID).Value <> 0)
						Case m_BlackoutAttrID
							BlackoutControl.Checked = (m_CaptAttrs(m_BlackoutAttrID).Value <> 0)
						Case m_HighSensitivityModeAttrID
							HighSensitivityModeControl.Checked = (m_CaptAttrs(m_HighSensitivityModeAttrID).Value <> 0)
						Case m_SyncBAttrID
							SyncBControl.SelectedIndex = CInt(m_CaptAttrs(m_SyncBAttrID).Value - m_CaptAttrs(m_SyncBAttrID).Min)
						Case m_FilterExposureAttrID
							FilterExposureControl.SelectedIndex = CInt(m_CaptAttrs(m_FilterExposureAttrID).Value - m_CaptAttrs(m_FilterExposureAttrID).Min)
						Case m_FilterExposureModeAttrID
							FilterExposureModeControl.SelectedIndex = CInt(m_CaptAttrs(m_FilterExposureModeAttrID).Value - m_CaptAttrs(m_FilterExposureModeAttrID).Min)
						Case m_FanControlAttrID
							FanControlControl.Checked = (m_CaptAttrs(m_FanControlAttrID).Value <> 0)
						Case m_WSAccelerationAttrID
							WSAccelerationControl.Checked = (m_CaptAttrs(m_WSAccelerationAttrID).Value <> 0)
						Case m_FlipHorzAttrID
							FlipHorzControl.Checked = (m_CaptAttrs(m_FlipHorzAttrID).Value <> 0)
						Case m_FlipVertAttrID
							FlipVertControl.Checked = (m_CaptAttrs(m_FlipVertAttrID).Value <> 0)
						Case m_ImageFilePathAttrID
							' The path text is copied straight from the attribute value.
							ImageFilePathControl.Text = m_CaptAttrs(m_ImageFilePathAttrID).Value
					End Select
					m_bIgnoreControlEvents = False
			End Select
		End If

	End Sub

#End Region

End Class
