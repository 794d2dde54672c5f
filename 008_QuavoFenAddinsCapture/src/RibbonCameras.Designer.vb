Partial Class RibbonCameras
	Inherits QuavoFen.Controls.Common.Vb.McRibbonBar

	Public Sub InitializeComponent()
	End Sub

	Private WithEvents m_BtnCameraSettingsSettings As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSettings As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameras As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCamerasLive As New DevComponents.DotNetBar.ButtonItem

	Private WithEvents m_BtnCameraSettingsAutoSet As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSettingsAutoExposure As New DevComponents.DotNetBar.ButtonItem

	Private WithEvents m_BtnCameraSettingsAutoWhiteBalance As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSettingsReset As New DevComponents.DotNetBar.ButtonItem

	Private WithEvents m_icComboBoxSettings As New DevComponents.DotNetBar.ItemContainer 'combobox
	Private WithEvents m_cmbboxSettings As New DevComponents.DotNetBar.ComboBoxItem
	Private WithEvents m_BtnCameraSettingsCamConfig As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSettingsCamOptions As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSettingsCamera As New DevComponents.DotNetBar.ButtonItem
	Private m_icCameraSnap As New DevComponents.DotNetBar.ItemContainer
	Private WithEvents m_BtnCameraSnap As New DevComponents.DotNetBar.ButtonItem

	Private WithEvents m_BtnCameraPausePlay As New DevComponents.DotNetBar.ButtonItem

	Private WithEvents m_BtnCameraSnapSnap As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSnapMovie As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSnapAddScaleBar As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSnapDateTimeStamp As New DevComponents.DotNetBar.ButtonItem


	Private WithEvents m_BtnCameraSettingsLiveViewerStd As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSettingsLiveViewerGrading As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraSettingsLiveViewerSplit As New DevComponents.DotNetBar.ButtonItem

	Private WithEvents m_LblCameraFPS As New DevComponents.DotNetBar.LabelItem
	Private WithEvents m_BtnDynAutoRange As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnDynAutoExp As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnResetAutoRange As New DevComponents.DotNetBar.ButtonItem

	Private WithEvents m_BtnCameraExpUpControl As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraExpDnControl As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraGainUpControl As New DevComponents.DotNetBar.ButtonItem
	Private WithEvents m_BtnCameraGainDnControl As New DevComponents.DotNetBar.ButtonItem

	Private WithEvents m_ItemContainerCameraHiddenButtons As New DevComponents.DotNetBar.ItemContainer
	Private WithEvents m_ItemContainerCameraSettingsButtons As New DevComponents.DotNetBar.ItemContainer
	Private WithEvents m_ItemContainerCameraAEFPSButtons As New DevComponents.DotNetBar.ItemContainer

End Class
