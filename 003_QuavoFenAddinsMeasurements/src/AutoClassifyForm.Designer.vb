<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoClassifyForm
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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AutoClassifyForm))
      Me.RibbonBarButtons = New DevComponents.DotNetBar.Bar()
      Me.IntegerInputBins = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
      Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
      Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
      Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem()
      Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem()
      Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
      Me.OKButton = New DevComponents.DotNetBar.ButtonX()
      Me.CancelButton_Renamed = New DevComponents.DotNetBar.ButtonX()
      Me.GridEXFilters = New Janus.Windows.GridEX.GridEX()
      Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
      Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
      CType(Me.RibbonBarButtons, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.RibbonBarButtons.SuspendLayout()
      CType(Me.IntegerInputBins, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.PanelEx1.SuspendLayout()
      CType(Me.GridEXFilters, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'RibbonBarButtons
      '
      Me.RibbonBarButtons.BackColor = System.Drawing.Color.Transparent
      Me.RibbonBarButtons.BarType = DevComponents.DotNetBar.eBarType.DockWindow
      Me.RibbonBarButtons.Controls.Add(Me.IntegerInputBins)
      resources.ApplyResources(Me.RibbonBarButtons, "RibbonBarButtons")
      Me.RibbonBarButtons.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2})
      Me.RibbonBarButtons.Name = "RibbonBarButtons"
      Me.RibbonBarButtons.Stretch = True
      Me.RibbonBarButtons.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
      Me.RibbonBarButtons.TabStop = False
      '
      'IntegerInputBins
      '
      Me.IntegerInputBins.AutoSpin = True
      Me.IntegerInputBins.BackColor = System.Drawing.Color.Transparent
      resources.ApplyResources(Me.IntegerInputBins, "IntegerInputBins")
      Me.IntegerInputBins.DecimalPlaces = 0
      Me.IntegerInputBins.Increment = 1.0R
      Me.IntegerInputBins.Maximum = 1000.0R
      Me.IntegerInputBins.Minimum = 1.0R
      Me.IntegerInputBins.Name = "IntegerInputBins"
      Me.IntegerInputBins.ShowSlider = False
      Me.IntegerInputBins.UpDownWidth = 14
      Me.IntegerInputBins.Value = 1.0R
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
      'ControlContainerItem3
      '
      Me.ControlContainerItem3.AllowItemResize = False
      Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
      Me.ControlContainerItem3.Name = "ControlContainerItem3"
      '
      'PanelEx1
      '
      Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
      Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
      Me.PanelEx1.Controls.Add(Me.OKButton)
      Me.PanelEx1.Controls.Add(Me.CancelButton_Renamed)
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
      Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
      Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
      Me.OKButton.Name = "OKButton"
      '
      'CancelButton_Renamed
      '
      Me.CancelButton_Renamed.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      resources.ApplyResources(Me.CancelButton_Renamed, "CancelButton_Renamed")
      Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
      Me.CancelButton_Renamed.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
      Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
      Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
      '
      'GridEXFilters
      '
      Me.GridEXFilters.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
      Me.GridEXFilters.BoundMode = Janus.Windows.GridEX.BoundMode.Unbound
      Me.GridEXFilters.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.True
      resources.ApplyResources(Me.GridEXFilters, "GridEXFilters")
      Me.GridEXFilters.GroupByBoxVisible = False
      Me.GridEXFilters.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
      Me.GridEXFilters.Name = "GridEXFilters"
      Me.GridEXFilters.SelectOnExpand = False
      Me.GridEXFilters.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
      '
      'LabelItem1
      '
      Me.LabelItem1.Name = "LabelItem1"
      resources.ApplyResources(Me.LabelItem1, "LabelItem1")
      '
      'LabelX1
      '
      Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
      resources.ApplyResources(Me.LabelX1, "LabelX1")
      Me.LabelX1.Name = "LabelX1"
      '
      'AutoClassifyForm
      '
      resources.ApplyResources(Me, "$this")
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.Controls.Add(Me.GridEXFilters)
      Me.Controls.Add(Me.LabelX1)
      Me.Controls.Add(Me.PanelEx1)
      Me.Controls.Add(Me.RibbonBarButtons)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "AutoClassifyForm"
      Me.ShowIcon = False
      Me.ShowInTaskbar = False
      CType(Me.RibbonBarButtons, System.ComponentModel.ISupportInitialize).EndInit()
      Me.RibbonBarButtons.ResumeLayout(False)
      CType(Me.IntegerInputBins, System.ComponentModel.ISupportInitialize).EndInit()
      Me.PanelEx1.ResumeLayout(False)
      CType(Me.GridEXFilters, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents RibbonBarButtons As DevComponents.DotNetBar.Bar
   Friend WithEvents IntegerInputBins As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
   Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
   Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
   Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
   Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
   Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
   Public WithEvents OKButton As DevComponents.DotNetBar.ButtonX
   Public WithEvents CancelButton_Renamed As DevComponents.DotNetBar.ButtonX
   Friend WithEvents GridEXFilters As Janus.Windows.GridEX.GridEX
   Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
   Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
