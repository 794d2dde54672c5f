' Defines the designer half of a capture settings panel that derives from CaptureSubPanel and
' carries a fixed COM Guid. InitializeComponent builds only btnReset: it applies resource values
' to the button and the panel, shrinks the button image to 16x16, adds the button to Controls, and
' sets a minimum width of 250 with no minimum height. The many other WithEvents control fields are
' declared but not constructed by InitializeComponent, so they hold Nothing until assigned, and
' code that reads them must allow for that. The private m_ fields hold capture objects and two
' Boolean flags that the rest of the class shares.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Guid("925A71F6-1686-4F0D-AE85-914D91F39564")> _
Partial Public Class ctlCaptCustom
    Inherits CaptureSubPanel

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is never assigned in InitializeComponent, so it can be Nothing
        ' here. The check avoids a NullReferenceException. Managed children are released only when
        ' disposing is True, which means an explicit Dispose call and not the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container releases every component that was registered in it.
            components.Dispose()
        End If
        ' Called whether or not disposing is True, so that CaptureSubPanel can always release its
        ' own resources after this class has released its own.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCaptCustom))
        Me.btnReset = New DevComponents.DotNetBar.ButtonX
        Me.SuspendLayout()
        '
        'btnReset
        '
        Me.btnReset.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnReset.Image = My.Resources.Resources.reload_32
        Me.btnReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ctlCaptCustom
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnReset)
        Me.MinimumSize = New System.Drawing.Size(250, 0)
        Me.Name = "ctlCaptCustom"
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' The only control that InitializeComponent constructs and adds. Because the field is
    ''' WithEvents, any Handles clause for it is attached when the field is assigned and moved over
    ''' if a new instance replaces it.
    ''' </summary>
    Friend WithEvents btnReset As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' McNumericUpDownForm inputs for the shutter open and close values each have a caption label
    ''' and a units label. None of them are built in InitializeComponent.
    ''' </summary>
    Friend WithEvents ShutterOpenControl As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ShutterOpenLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ShutterOpenUnitsLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ShutterCloseControl As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ShutterCloseLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ShutterCloseUnitsLabel As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' The first of four ctlCaptSliderGroup fields. The others are ClearCyclesControl,
    ''' TemperatureControl and IntensifierGainControl.
    ''' </summary>
    Friend WithEvents TimeoutControl As ctlCaptSliderGroup
    ''' <summary>
    ''' The drop-down fields follow one pattern: a ComboBoxEx, a LabelX caption, and numbered
    ''' ComboItem fields starting at 0. ReadOutPort has four items, numbered 0 to 3.
    ''' </summary>
    Friend WithEvents ReadOutPortControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ReadOutPortLabel As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' The numbered item fields are separate variables and are not gathered into an array. Code
    ''' that fills the combo must add each one by name, in index order, if the item positions are
    ''' meant to match the numbers.
    ''' </summary>
    Friend WithEvents ReadOutPortComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadOutPortComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadOutPortComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadOutPortComboItem3 As DevComponents.Editors.ComboItem
    ''' <summary>
    ''' SpeedTable has four item fields, numbered 0 to 3.
    ''' </summary>
    Friend WithEvents SpeedTableControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents SpeedTableLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpeedTableComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents SpeedTableComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents SpeedTableComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents SpeedTableComboItem3 As DevComponents.Editors.ComboItem
    ''' <summary>
    ''' PMode has eight item fields, numbered 0 to 7, as do ClearMode, ShutterMode, ShutterState and
    ''' ReadoutSpeed.
    ''' </summary>
    Friend WithEvents PModeControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents PModeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents PModeComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents PModeComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents PModeComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents PModeComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents PModeComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents PModeComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents PModeComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents PModeComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents ClearModeControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ClearModeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ClearModeComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents ClearModeComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ClearModeComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ClearModeComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ClearModeComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ClearModeComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ClearModeComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ClearModeComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterModeControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ShutterModeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ShutterModeComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterModeComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterModeComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterModeComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterModeComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterModeComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterModeComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterModeComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterStateControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ShutterStateLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ShutterStateComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterStateComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterStateComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterStateComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterStateComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterStateComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterStateComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ShutterStateComboItem7 As DevComponents.Editors.ComboItem
    ''' <summary>
    ''' A second ctlCaptSliderGroup field. Its WithEvents handlers are separate from those of
    ''' TimeoutControl, even though the two fields share a type.
    ''' </summary>
    Friend WithEvents ClearCyclesControl As ctlCaptSliderGroup
    Friend WithEvents TemperatureControl As ctlCaptSliderGroup
    Friend WithEvents ReadoutSpeedControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ReadoutSpeedLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ReadoutSpeedComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadoutSpeedComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadoutSpeedComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadoutSpeedComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadoutSpeedComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadoutSpeedComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadoutSpeedComboItem6 As DevComponents.Editors.ComboItem
    Friend WithEvents ReadoutSpeedComboItem7 As DevComponents.Editors.ComboItem
    ''' <summary>
    ''' CheckBoxX toggles. Cooler, Blackout and HighSensitivityMode are declared together here,
    ''' while FanControl, WSAcceleration, FlipHorz and FlipVert are declared further down.
    ''' </summary>
    Friend WithEvents CoolerControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BlackoutControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents HighSensitivityModeControl As DevComponents.DotNetBar.Controls.CheckBoxX
    ''' <summary>
    ''' SyncB has four item fields, numbered 0 to 3.
    ''' </summary>
    Friend WithEvents SyncBControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents SyncBLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SyncBComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents SyncBComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents SyncBComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents SyncBComboItem3 As DevComponents.Editors.ComboItem
    ''' <summary>
    ''' FilterExposure and FilterExposureMode each have four item fields, numbered 0 to 3.
    ''' </summary>
    Friend WithEvents FilterExposureControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents FilterExposureLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents FilterExposureComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents FilterExposureComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents FilterExposureComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents FilterExposureComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents FilterExposureModeControl As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents FilterExposureModeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents FilterExposureModeComboItem0 As DevComponents.Editors.ComboItem
    Friend WithEvents FilterExposureModeComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents FilterExposureModeComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents FilterExposureModeComboItem3 As DevComponents.Editors.ComboItem
    ''' <summary>
    ''' The fourth and last ctlCaptSliderGroup field.
    ''' </summary>
    Friend WithEvents IntensifierGainControl As ctlCaptSliderGroup
    Friend WithEvents FanControlControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents WSAccelerationControl As DevComponents.DotNetBar.Controls.CheckBoxX
    ''' <summary>
    ''' The path is held in a LabelX, so it only displays text. The user cannot type into it, and
    ''' changes must come through code, such as a handler for ImageFilePathButton.
    ''' </summary>
    Friend WithEvents ImageFilePathControl As DevComponents.DotNetBar.LabelX
    Friend WithEvents ImageFilePathButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ImageFilePathLabel As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' The two flip toggles are independent CheckBoxX fields, so both can be checked at the same
    ''' time.
    ''' </summary>
    Friend WithEvents FlipHorzControl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents FlipVertControl As DevComponents.DotNetBar.Controls.CheckBoxX

    ' CONSTANTS
    Private Const UIControlPadding As Integer = 6

    ' VARIABLES
    Private m_App As McApplication
    ''' <summary>
    ''' The capture-related references start as Nothing, and nothing in this file assigns them. Any
    ''' member that reads them must check for Nothing first.
    ''' </summary>
    Private m_CaptControls As McAddInCaptureControls
    Private m_Capture As McCapture
    Private m_CaptDevice As McCaptDevice
    Private m_CaptAttrs As McCaptDevAttributes
    ''' <summary>
    ''' Like every Boolean field in VB, this starts as False. Events are therefore not ignored until
    ''' code in the class sets the flag.
    ''' </summary>
    Private m_bIgnoreCaptAttrEvents As Boolean
    ''' <summary>
    ''' Also starts as False. It is kept separate from m_bIgnoreCaptAttrEvents, so control events
    ''' and capture attribute events can be suppressed independently of each other.
    ''' </summary>
    Private m_bIgnoreControlEvents As Boolean

    ' ********************************************
    ' MTF CAMERA CAPTURE ATTRIBUTE ID OBJECT
    ' ********************************************

End Class
