Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports DevComponents.Editors
Imports QuavoFen.Controls.Common.Vb
Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeasureLabels
	Inherits McUserControlPanel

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
           Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeasureLabels))
           Me.RibbonBarMeasureLabels = New QuavoFen.Controls.Common.Vb.McRibbonBar()
           Me.ItemContainerAll = New DevComponents.DotNetBar.ItemContainer()
           Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer()
           Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem()
           Me.cbLabelRegions = New DevComponents.DotNetBar.ComboBoxItem()
           Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
           Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
           Me.cbLabelLines = New DevComponents.DotNetBar.ComboBoxItem()
           Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
           Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
           Me.cbLabelPoint = New DevComponents.DotNetBar.ComboBoxItem()
           Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
           Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
           Me.cbLabelAngle = New DevComponents.DotNetBar.ComboBoxItem()
           Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer()
           Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem()
           Me.cbLabelBFLine = New DevComponents.DotNetBar.ComboBoxItem()
           Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
           Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem()
           Me.cbLabelBFCircle = New DevComponents.DotNetBar.ComboBoxItem()
           Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer()
           Me.LabelItem7 = New DevComponents.DotNetBar.LabelItem()
           Me.cbLabelBFArc = New DevComponents.DotNetBar.ComboBoxItem()
           CType(Me.RibbonBarMeasureLabels, System.ComponentModel.ISupportInitialize).BeginInit()
           CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
           Me.SuspendLayout()
           '
           'RibbonBarMeasureLabels
           '
           Me.RibbonBarMeasureLabels.Application = Nothing
           Me.RibbonBarMeasureLabels.AutoOverflowEnabled = True
           '
           '
           '
           Me.RibbonBarMeasureLabels.BackgroundMouseOverStyle.Class = ""
           Me.RibbonBarMeasureLabels.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           '
           '
           '
           Me.RibbonBarMeasureLabels.BackgroundStyle.Class = ""
           Me.RibbonBarMeasureLabels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.RibbonBarMeasureLabels.ContainerControlProcessDialogKey = True
           Me.RibbonBarMeasureLabels.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerAll})
           Me.RibbonBarMeasureLabels.LicenseKey = "00000000-0000-0000-0000-000000000000"
           resources.ApplyResources(Me.RibbonBarMeasureLabels, "RibbonBarMeasureLabels")
           Me.RibbonBarMeasureLabels.Name = "RibbonBarMeasureLabels"
           Me.RibbonBarMeasureLabels.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
           '
           '
           '
           Me.RibbonBarMeasureLabels.TitleStyle.Class = ""
           Me.RibbonBarMeasureLabels.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           '
           '
           '
           Me.RibbonBarMeasureLabels.TitleStyleMouseOver.Class = ""
           Me.RibbonBarMeasureLabels.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.RibbonBarMeasureLabels.TitleVisible = False
           '
           'ItemContainerAll
           '
           '
           '
           '
           Me.ItemContainerAll.BackgroundStyle.Class = ""
           Me.ItemContainerAll.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.ItemContainerAll.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
           Me.ItemContainerAll.Name = "ItemContainerAll"
           Me.ItemContainerAll.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer7, Me.ItemContainer1, Me.ItemContainer2, Me.ItemContainer3, Me.ItemContainer4, Me.ItemContainer5, Me.ItemContainer6})
           '
           'ItemContainer7
           '
           '
           '
           '
           Me.ItemContainer7.BackgroundStyle.Class = ""
           Me.ItemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.ItemContainer7.Name = "ItemContainer7"
           Me.ItemContainer7.ResizeItemsToFit = False
           Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem6, Me.cbLabelRegions})
           '
           'LabelItem6
           '
           Me.LabelItem6.Height = 22
           Me.LabelItem6.Name = "LabelItem6"
           resources.ApplyResources(Me.LabelItem6, "LabelItem6")
           Me.LabelItem6.Width = 60
           '
           'cbLabelRegions
           '
           Me.cbLabelRegions.AutoCollapseOnClick = False
           Me.cbLabelRegions.ComboWidth = 160
           Me.cbLabelRegions.DropDownHeight = 106
           Me.cbLabelRegions.Name = "cbLabelRegions"
           resources.ApplyResources(Me.cbLabelRegions, "cbLabelRegions")
           '
           'ItemContainer1
           '
           '
           '
           '
           Me.ItemContainer1.BackgroundStyle.Class = ""
           Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.ItemContainer1.Name = "ItemContainer1"
           Me.ItemContainer1.ResizeItemsToFit = False
           Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.cbLabelLines})
           '
           'LabelItem1
           '
           Me.LabelItem1.Height = 22
           Me.LabelItem1.Name = "LabelItem1"
           resources.ApplyResources(Me.LabelItem1, "LabelItem1")
           Me.LabelItem1.Width = 60
           '
           'cbLabelLines
           '
           Me.cbLabelLines.AutoCollapseOnClick = False
           Me.cbLabelLines.ComboWidth = 160
           Me.cbLabelLines.DropDownHeight = 106
           Me.cbLabelLines.Name = "cbLabelLines"
           resources.ApplyResources(Me.cbLabelLines, "cbLabelLines")
           '
           'ItemContainer2
           '
           '
           '
           '
           Me.ItemContainer2.BackgroundStyle.Class = ""
           Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.ItemContainer2.Name = "ItemContainer2"
           Me.ItemContainer2.ResizeItemsToFit = False
           Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.cbLabelPoint})
           '
           'LabelItem2
           '
           Me.LabelItem2.Height = 22
           Me.LabelItem2.Name = "LabelItem2"
           resources.ApplyResources(Me.LabelItem2, "LabelItem2")
           Me.LabelItem2.Width = 60
           '
           'cbLabelPoint
           '
           Me.cbLabelPoint.AutoCollapseOnClick = False
           Me.cbLabelPoint.ComboWidth = 160
           Me.cbLabelPoint.DropDownHeight = 106
           Me.cbLabelPoint.Name = "cbLabelPoint"
           resources.ApplyResources(Me.cbLabelPoint, "cbLabelPoint")
           '
           'ItemContainer3
           '
           '
           '
           '
           Me.ItemContainer3.BackgroundStyle.Class = ""
           Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.ItemContainer3.Name = "ItemContainer3"
           Me.ItemContainer3.ResizeItemsToFit = False
           Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.cbLabelAngle})
           '
           'LabelItem3
           '
           Me.LabelItem3.Height = 22
           Me.LabelItem3.Name = "LabelItem3"
           resources.ApplyResources(Me.LabelItem3, "LabelItem3")
           Me.LabelItem3.Width = 60
           '
           'cbLabelAngle
           '
           Me.cbLabelAngle.AutoCollapseOnClick = False
           Me.cbLabelAngle.ComboWidth = 160
           Me.cbLabelAngle.DropDownHeight = 106
           Me.cbLabelAngle.Name = "cbLabelAngle"
           resources.ApplyResources(Me.cbLabelAngle, "cbLabelAngle")
           '
           'ItemContainer4
           '
           '
           '
           '
           Me.ItemContainer4.BackgroundStyle.Class = ""
           Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.ItemContainer4.Name = "ItemContainer4"
           Me.ItemContainer4.ResizeItemsToFit = False
           Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem4, Me.cbLabelBFLine})
           '
           'LabelItem4
           '
           Me.LabelItem4.Height = 22
           Me.LabelItem4.Name = "LabelItem4"
           resources.ApplyResources(Me.LabelItem4, "LabelItem4")
           Me.LabelItem4.Width = 60
           '
           'cbLabelBFLine
           '
           Me.cbLabelBFLine.AutoCollapseOnClick = False
           Me.cbLabelBFLine.ComboWidth = 160
           Me.cbLabelBFLine.DropDownHeight = 106
           Me.cbLabelBFLine.Name = "cbLabelBFLine"
           resources.ApplyResources(Me.cbLabelBFLine, "cbLabelBFLine")
           '
           'ItemContainer5
           '
           '
           '
           '
           Me.ItemContainer5.BackgroundStyle.Class = ""
           Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.ItemContainer5.Name = "ItemContainer5"
           Me.ItemContainer5.ResizeItemsToFit = False
           Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem5, Me.cbLabelBFCircle})
           '
           'LabelItem5
           '
           Me.LabelItem5.Height = 22
           Me.LabelItem5.Name = "LabelItem5"
           resources.ApplyResources(Me.LabelItem5, "LabelItem5")
           Me.LabelItem5.Width = 60
           '
           'cbLabelBFCircle
           '
           Me.cbLabelBFCircle.AutoCollapseOnClick = False
           Me.cbLabelBFCircle.ComboWidth = 160
           Me.cbLabelBFCircle.DropDownHeight = 106
           Me.cbLabelBFCircle.Name = "cbLabelBFCircle"
           resources.ApplyResources(Me.cbLabelBFCircle, "cbLabelBFCircle")
           '
           'ItemContainer6
           '
           '
           '
           '
           Me.ItemContainer6.BackgroundStyle.Class = ""
           Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
           Me.ItemContainer6.Name = "ItemContainer6"
           Me.ItemContainer6.ResizeItemsToFit = False
           Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem7, Me.cbLabelBFArc})
           '
           'LabelItem7
           '
           Me.LabelItem7.Height = 22
           Me.LabelItem7.Name = "LabelItem7"
           resources.ApplyResources(Me.LabelItem7, "LabelItem7")
           Me.LabelItem7.Width = 60
           '
           'cbLabelBFArc
           '
           Me.cbLabelBFArc.AutoCollapseOnClick = False
           Me.cbLabelBFArc.ComboWidth = 160
           Me.cbLabelBFArc.DropDownHeight = 106
           Me.cbLabelBFArc.Name = "cbLabelBFArc"
           resources.ApplyResources(Me.cbLabelBFArc, "cbLabelBFArc")
           '
           'MeasureLabels
           '
           resources.ApplyResources(Me, "$this")
           Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
           Me.Controls.Add(Me.RibbonBarMeasureLabels)
           Me.Name = "MeasureLabels"
           CType(Me.RibbonBarMeasureLabels, System.ComponentModel.ISupportInitialize).EndInit()
           CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
           Me.ResumeLayout(False)

       End Sub
       Public WithEvents ItemContainerAll As ItemContainer
       Friend WithEvents ItemContainer7 As ItemContainer
       Friend WithEvents LabelItem6 As LabelItem
       Friend WithEvents cbLabelRegions As ComboBoxItem
       Friend WithEvents ItemContainer1 As ItemContainer
       Friend WithEvents LabelItem1 As LabelItem
       Friend WithEvents cbLabelLines As ComboBoxItem
       Friend WithEvents ItemContainer2 As ItemContainer
       Friend WithEvents LabelItem2 As LabelItem
       Friend WithEvents cbLabelPoint As ComboBoxItem
       Friend WithEvents ItemContainer3 As ItemContainer
       Friend WithEvents LabelItem3 As LabelItem
       Friend WithEvents cbLabelAngle As ComboBoxItem
       Friend WithEvents ItemContainer4 As ItemContainer
       Friend WithEvents LabelItem4 As LabelItem
       Friend WithEvents cbLabelBFLine As ComboBoxItem
       Friend WithEvents ItemContainer5 As ItemContainer
       Friend WithEvents LabelItem5 As LabelItem
       Friend WithEvents cbLabelBFCircle As ComboBoxItem
       Friend WithEvents ItemContainer6 As ItemContainer
       Friend WithEvents LabelItem7 As LabelItem
       Friend WithEvents cbLabelBFArc As ComboBoxItem
       Friend WithEvents RibbonBarMeasureLabels As McRibbonBar

   End Class
