<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MObjectWindow
    Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MObjectWindow))
        Dim GridEXObjectData_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.AxMcView1 = New QuavoFen.IQL.Display.AxViewer.AxMcView()
        Me.GridEXObjectData = New Janus.Windows.GridEX.GridEX()
        Me.RibbonBar1 = New DevComponents.DotNetBar.Bar()
        Me.NumericUpDownObjectN = New QuavoFen.Controls.Common.Vb.McNumericUpDownForm()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.LabelItemObjName = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItemCopy = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemViewOnTop = New DevComponents.DotNetBar.ButtonItem()
        Me.ExpandableSplitterVResize = New QuavoFen.Controls.Common.Vb.McResizeBarForm()
        Me.PanelEx1.SuspendLayout()
        CType(Me.AxMcView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXObjectData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonBar1.SuspendLayout()
        CType(Me.NumericUpDownObjectN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter1.ExpandableControl = Me.PanelEx1
        Me.ExpandableSplitter1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        resources.ApplyResources(Me.ExpandableSplitter1, "ExpandableSplitter1")
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitter1.TabStop = False
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.AxMcView1)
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
        'AxMcView1
        '
        resources.ApplyResources(Me.AxMcView1, "AxMcView1")
        Me.AxMcView1.Name = "AxMcView1"
        Me.AxMcView1.OcxState = CType(resources.GetObject("AxMcView1.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'GridEXObjectData
        '
        Me.GridEXObjectData.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEXObjectData.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
        Me.GridEXObjectData.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        resources.ApplyResources(GridEXObjectData_DesignTimeLayout, "GridEXObjectData_DesignTimeLayout")
        Me.GridEXObjectData.DesignTimeLayout = GridEXObjectData_DesignTimeLayout
        resources.ApplyResources(Me.GridEXObjectData, "GridEXObjectData")
        Me.GridEXObjectData.GroupByBoxVisible = False
        Me.GridEXObjectData.Name = "GridEXObjectData"
        Me.GridEXObjectData.SelectOnExpand = False
        Me.GridEXObjectData.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'RibbonBar1
        '
        Me.RibbonBar1.Controls.Add(Me.NumericUpDownObjectN)
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.ControlContainerItem1, Me.LabelItemObjName, Me.ButtonItemCopy, Me.ButtonItemViewOnTop})
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Stretch = True
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar1.TabStop = False
        '
        'NumericUpDownObjectN
        '
        Me.NumericUpDownObjectN.AutoSpin = True
        Me.NumericUpDownObjectN.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.NumericUpDownObjectN, "NumericUpDownObjectN")
        Me.NumericUpDownObjectN.DecimalPlaces = 0
        Me.NumericUpDownObjectN.Increment = 1.0R
        Me.NumericUpDownObjectN.Maximum = 1000000.0R
        Me.NumericUpDownObjectN.Minimum = 1.0R
        Me.NumericUpDownObjectN.Name = "NumericUpDownObjectN"
        Me.NumericUpDownObjectN.ShowSlider = False
        Me.NumericUpDownObjectN.UpDownWidth = CType(14, Long)
        Me.NumericUpDownObjectN.Value = 1.0R
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = False
        Me.ControlContainerItem1.Control = Me.NumericUpDownObjectN
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        '
        'LabelItemObjName
        '
        Me.LabelItemObjName.Name = "LabelItemObjName"
        resources.ApplyResources(Me.LabelItemObjName, "LabelItemObjName")
        Me.LabelItemObjName.Width = 0
        '
        'ButtonItemCopy
        '
        Me.ButtonItemCopy.Image = My.Resources.Resources.copy_32
        Me.ButtonItemCopy.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemCopy.Name = "ButtonItemCopy"
        Me.ButtonItemCopy.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemCopy, "ButtonItemCopy")
        '
        'ButtonItemViewOnTop
        '
        Me.ButtonItemViewOnTop.Image = My.Resources.Resources.UpUp
        Me.ButtonItemViewOnTop.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItemViewOnTop.Name = "ButtonItemViewOnTop"
        Me.ButtonItemViewOnTop.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItemViewOnTop, "ButtonItemViewOnTop")
        '
        'ExpandableSplitterVResize
        '
        Me.ExpandableSplitterVResize.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterVResize.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterVResize.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitterVResize.Cursor = System.Windows.Forms.Cursors.SizeNS
        resources.ApplyResources(Me.ExpandableSplitterVResize, "ExpandableSplitterVResize")
        Me.ExpandableSplitterVResize.Expandable = False
        Me.ExpandableSplitterVResize.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterVResize.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterVResize.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterVResize.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterVResize.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterVResize.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterVResize.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterVResize.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterVResize.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitterVResize.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitterVResize.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitterVResize.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitterVResize.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterVResize.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterVResize.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterVResize.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterVResize.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterVResize.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterVResize.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterVResize.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterVResize.Name = "ExpandableSplitterVResize"
        Me.ExpandableSplitterVResize.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitterVResize.TabStop = False
        '
        'MObjectWindow
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridEXObjectData)
        Me.Controls.Add(Me.RibbonBar1)
        Me.Controls.Add(Me.ExpandableSplitter1)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.ExpandableSplitterVResize)
        Me.MinimumSize = New System.Drawing.Size(100, 60)
        Me.Name = "MObjectWindow"
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.AxMcView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXObjectData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonBar1.ResumeLayout(False)
        CType(Me.NumericUpDownObjectN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents GridEXObjectData As Janus.Windows.GridEX.GridEX
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents NumericUpDownObjectN As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents AxMcView1 As QuavoFen.IQL.Display.AxViewer.AxMcView
    Friend WithEvents LabelItemObjName As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ExpandableSplitterVResize As QuavoFen.Controls.Common.Vb.McResizeBarForm
    Friend WithEvents ButtonItemCopy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemViewOnTop As DevComponents.DotNetBar.ButtonItem
End Class
