<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SingleVariableClassForm
    Inherits QuavoFen.Controls.Common.Vb.McForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SingleVariableClassForm))
        Dim GridEXZooms_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.RibbonBarButtons = New DevComponents.DotNetBar.Bar
        Me.IntegerInputBins = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem
        Me.ButtonItemSpread = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemReset = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemLogScale = New DevComponents.DotNetBar.ButtonItem
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.OKButton = New DevComponents.DotNetBar.ButtonX
        Me.CancelButton_Renamed = New DevComponents.DotNetBar.ButtonX
        Me.ComboBoxMeasNames = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.GridEXZooms = New Janus.Windows.GridEX.GridEX
        CType(Me.RibbonBarButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBarButtons.SuspendLayout()
        CType(Me.IntegerInputBins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        CType(Me.GridEXZooms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonBarButtons
        '
        Me.RibbonBarButtons.BackColor = System.Drawing.Color.Transparent
        Me.RibbonBarButtons.BarType = DevComponents.DotNetBar.eBarType.ToolBar
        Me.RibbonBarButtons.Controls.Add(Me.IntegerInputBins)
        resources.ApplyResources(Me.RibbonBarButtons, "RibbonBarButtons")
        Me.RibbonBarButtons.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2, Me.ButtonItemSpread, Me.ButtonItemReset, Me.ButtonItemLogScale})
        Me.RibbonBarButtons.Name = "RibbonBarButtons"
        Me.RibbonBarButtons.Stretch = True
        Me.RibbonBarButtons.Style = DevComponents.DotNetBar.eDotNetBarStyle.office2007
        Me.RibbonBarButtons.TabStop = False
        '
        'IntegerInputBins
        '
        Me.IntegerInputBins.AutoSpin = True
        Me.IntegerInputBins.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.IntegerInputBins, "IntegerInputBins")
        Me.IntegerInputBins.DecimalPlaces = 0
        Me.IntegerInputBins.Increment = 1
        Me.IntegerInputBins.Maximum = 1000
        Me.IntegerInputBins.Minimum = 1
        Me.IntegerInputBins.Name = "IntegerInputBins"
        Me.IntegerInputBins.ShowSlider = False
        Me.IntegerInputBins.UpDownWidth = CType(14, Long)
        Me.IntegerInputBins.Value = 1
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.ControlContainerItem2})
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem2
        '
        Me.LabelItem2.Name = "LabelItem2"
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = False
        Me.ControlContainerItem2.Control = Me.IntegerInputBins
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        '
        'ButtonItemSpread
        '
        Me.ButtonItemSpread.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.Arrow_Up_Down_32
        Me.ButtonItemSpread.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemSpread.Name = "ButtonItemSpread"
        Me.ButtonItemSpread.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemSpread, "ButtonItemSpread")
        '
        'ButtonItemReset
        '
        Me.ButtonItemReset.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.reload_32
        Me.ButtonItemReset.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemReset.Name = "ButtonItemReset"
        Me.ButtonItemReset.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemReset, "ButtonItemReset")
        '
        'ButtonItemLogScale
        '
        Me.ButtonItemLogScale.AutoCheckOnClick = True
        Me.ButtonItemLogScale.Image = Global.QuavoFen.Addins.Measurements.My.Resources.Resources.LogY_32
        Me.ButtonItemLogScale.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemLogScale.Name = "ButtonItemLogScale"
        Me.ButtonItemLogScale.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemLogScale, "ButtonItemLogScale")
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = False
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.office2007
        Me.PanelEx1.Controls.Add(Me.OKButton)
        Me.PanelEx1.Controls.Add(Me.CancelButton_Renamed)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.Name = "OKButton"
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.CancelButton_Renamed, "CancelButton_Renamed")
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        '
        'ComboBoxMeasNames
        '
        Me.ComboBoxMeasNames.DisplayMember = "Text"
        resources.ApplyResources(Me.ComboBoxMeasNames, "ComboBoxMeasNames")
        Me.ComboBoxMeasNames.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxMeasNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMeasNames.DropDownWidth = 240
        Me.ComboBoxMeasNames.FormattingEnabled = True
        Me.ComboBoxMeasNames.Name = "ComboBoxMeasNames"
        '
        'GridEXZooms
        '
        Me.GridEXZooms.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEXZooms.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
        Me.GridEXZooms.ColumnAutoResize = True
        resources.ApplyResources(GridEXZooms_DesignTimeLayout, "GridEXZooms_DesignTimeLayout")
        Me.GridEXZooms.DesignTimeLayout = GridEXZooms_DesignTimeLayout
        resources.ApplyResources(Me.GridEXZooms, "GridEXZooms")
        Me.GridEXZooms.GroupByBoxVisible = False
        Me.GridEXZooms.Name = "GridEXZooms"
        Me.GridEXZooms.TabStop = False
        '
        'SingleVariableClassForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridEXZooms)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.RibbonBarButtons)
        Me.Controls.Add(Me.ComboBoxMeasNames)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SingleVariableClassForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.RibbonBarButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBarButtons.ResumeLayout(False)
        CType(Me.IntegerInputBins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.GridEXZooms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonBarButtons As DevComponents.DotNetBar.Bar
    Friend WithEvents IntegerInputBins As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ButtonItemSpread As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemReset As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Public WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Public WithEvents CancelButton_Renamed As DevComponents.DotNetBar.ButtonX
    Public WithEvents ComboBoxMeasNames As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents GridEXZooms As Janus.Windows.GridEX.GridEX
    Friend WithEvents ButtonItemLogScale As DevComponents.DotNetBar.ButtonItem
End Class
