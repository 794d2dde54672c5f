<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ConfigurationWizard
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents pbIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents labelClickNext As System.Windows.Forms.Label
    Private _LensControl As QuavoFen.Addins.SystemSettings.LensList
    Friend WithEvents pbProgress As DevComponents.DotNetBar.Controls.ProgressBarX
    Private _CaptureControl As QuavoFen.Addins.Capture.ctlCaptureDevices
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents NodeConnector6 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle6 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents cbShowOptional As System.Windows.Forms.CheckBox
    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents pbPredictive As System.Windows.Forms.PictureBox
    Friend WithEvents pbMeasure As System.Windows.Forms.PictureBox
    Friend WithEvents pbMicrometer As System.Windows.Forms.PictureBox
    Friend WithEvents tabMethods As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents rbPredictive As System.Windows.Forms.RadioButton
    Friend WithEvents rbMeasure As System.Windows.Forms.RadioButton
    Friend WithEvents rbMicrometer As System.Windows.Forms.RadioButton
    Friend WithEvents rbStageCalibration As System.Windows.Forms.RadioButton
    Friend WithEvents pbStageCalibration As System.Windows.Forms.PictureBox
    Friend WithEvents panelControllerOptions As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents panelListControls As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents lblProgress As DevComponents.DotNetBar.LabelX
    Friend WithEvents pbCalibrations As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents tabsCalibrations As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents lblGeneral As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalIntro As DevComponents.DotNetBar.LabelX
    Friend WithEvents tiIntro As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel6 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tiReview As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel5 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tiMeasure As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel4 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tiData As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel3 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tiCapture As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents lblCalTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnStopPreview As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblCalCaptPrevPrompt As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalCaptureTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCapture As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalData As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalDataTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalMeasure As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalMeasTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalReview As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalReviewTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalIntroSelLenses As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbLenses As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents cbUnits As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblSizeUnits As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalDataUnits As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalDataSize As DevComponents.DotNetBar.LabelX
    Friend WithEvents mcnSize As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents btnMeasManual As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnMeasSnap As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ipLensesList As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents pbCamera As System.Windows.Forms.PictureBox
    Friend WithEvents lblCurrentCamera As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblInPixels As DevComponents.DotNetBar.LabelX
    Friend WithEvents tbReferenceObjectSize As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblReferenceObjectSize As DevComponents.DotNetBar.LabelX
    Friend WithEvents rbGenerateDerived As System.Windows.Forms.RadioButton
    Friend WithEvents ipDerivedLenses As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents rbDone As System.Windows.Forms.RadioButton
    Friend WithEvents rbContinueLens As System.Windows.Forms.RadioButton
    Friend WithEvents rbContinueCamera As System.Windows.Forms.RadioButton
    Friend WithEvents cbMeasUnits As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblMeasSizeUnits As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents mcnMeasSize As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ctlPredictive As ctlEstCalibration
    Private m_bModified As Boolean
    Private m_CaptDevList As QuavoFen.Addins.Capture.CaptDeviceSetupList
    Private m_AutoConfiguration As Object
    Private m_COMOption As QuavoFen.IQL.Microscopy.Automation.IMcAutoDevAttribute
    Private m_aCalEnabled(4) As Boolean
    Private m_bIgnoreCalChange As Boolean
    Private m_bDisplayCalibratedLenses As Boolean
    Private m_Lenses As QuavoFen.IQL.Microscopy.Info.McLenses
    Private m_ActiveLens As QuavoFen.IQL.Microscopy.Info.McLens
    Private m_lActiveLensIndex As Integer
    Private m_CaptureDocument As QuavoFen.IQL.Application.IMcDocument
    Private m_dfFeatureSize As Double
    Private m_dfLineSpacing As Double
    Private m_Units As QuavoFen.IQL.Calibrations.mcSpatialUnit
    Private m_NewCals As New ArrayList
    Private m_CameraList As QuavoFen.Addins.SCalibration.CameraManufacturers
    Private m_CaptureManager As QuavoFen.IQL.Capture.Manager.McCaptureManager
    Private m_CurrentCaptDevice As QuavoFen.IQL.Capture.McCaptDevice
    Private m_strCurrentManufacturer As String
    Private m_strCurrentCamera As String
    Private m_dfPixelSize As Double
    Private m_aLensNames As New Collection
    Private m_strCalibrationError As String
    Private m_bFromDerivedCal As Boolean
    Private m_strSourceLens As String
    Private m_RefObject As QuavoFen.Addins.Measurements.McMMSubFeature
    Private m_ROPixelSize As Double
    Private m_NumCameras As Integer
    Private m_CurCalibCamera As Integer = -1
    Private m_TotalCalibrations As Integer
    Private m_Automation As QuavoFen.IQL.Microscopy.Automation.McAutomation
    Private m_bLocalZoomWasOn As Boolean
    Private m_bSupportsMicroscopy As Boolean
    Private m_dfCouplerMagnification As Double
    Private m_dfZoom As Double
    Private m_bNoCameraCheck As Boolean
End Class
