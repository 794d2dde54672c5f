Partial Class McColorCompositeView
	Inherits System.Windows.Forms.UserControl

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
        Me.PanelBottomDecoration = New System.Windows.Forms.Panel()
        Me.pxView = New DevComponents.DotNetBar.PanelEx()
        Me.SeqToolbarDecoration1 = New QuavoFen.Viewers.Image.SeqToolbarDecoration()
        Me.esPanel = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.ccPanel = New QuavoFen.Viewers.Image.McColorCompositePanel()
        Me.PanelBottomDecoration.SuspendLayout()
        CType(Me.SeqToolbarDecoration1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ccPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBottomDecoration
        '
        Me.PanelBottomDecoration.Controls.Add(Me.SeqToolbarDecoration1)
        Me.PanelBottomDecoration.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottomDecoration.Location = New System.Drawing.Point(0, 682)
        Me.PanelBottomDecoration.Name = "PanelBottomDecoration"
        Me.PanelBottomDecoration.Size = New System.Drawing.Size(704, 18)
        Me.PanelBottomDecoration.TabIndex = 3
        '
        'pxView
        '
        Me.pxView.CanvasColor = System.Drawing.SystemColors.Control
        Me.pxView.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pxView.DisabledBackColor = System.Drawing.Color.Empty
        Me.pxView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pxView.Location = New System.Drawing.Point(0, 0)
        Me.pxView.Name = "pxView"
        Me.pxView.Size = New System.Drawing.Size(704, 682)
        Me.pxView.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pxView.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pxView.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.pxView.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pxView.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pxView.Style.GradientAngle = 90
        Me.pxView.TabIndex = 0
        '
        'SeqToolbarDecoration1
        '
        Me.SeqToolbarDecoration1.ActiveImage = Nothing
        Me.SeqToolbarDecoration1.Application = Nothing
        Me.SeqToolbarDecoration1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeqToolbarDecoration1.LoadSaveSettings = True
        Me.SeqToolbarDecoration1.Location = New System.Drawing.Point(0, 0)
        Me.SeqToolbarDecoration1.Name = "SeqToolbarDecoration1"
        Me.SeqToolbarDecoration1.Size = New System.Drawing.Size(704, 18)
        Me.SeqToolbarDecoration1.TabIndex = 0
        Me.SeqToolbarDecoration1.UseActiveDocument = False
        '
        'esPanel
        '
        Me.esPanel.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.esPanel.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.esPanel.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.esPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.esPanel.ExpandableControl = Me.ccPanel
        Me.esPanel.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.esPanel.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.esPanel.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.esPanel.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.esPanel.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.esPanel.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.esPanel.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.esPanel.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.esPanel.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.esPanel.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.esPanel.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.esPanel.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.esPanel.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.esPanel.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.esPanel.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.esPanel.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.esPanel.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.esPanel.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.esPanel.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.esPanel.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.esPanel.Location = New System.Drawing.Point(704, 0)
        Me.esPanel.Name = "esPanel"
        Me.esPanel.Size = New System.Drawing.Size(6, 700)
        Me.esPanel.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.esPanel.TabIndex = 1
        Me.esPanel.TabStop = False
        '
        'ccPanel
        '
        Me.ccPanel.ActiveImage = Nothing
        Me.ccPanel.ActivePanelControl = False
        Me.ccPanel.Application = Nothing
        Me.ccPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ccPanel.Document = Nothing
        Me.ccPanel.Expanded = True
        Me.ccPanel.LoadSaveSettings = True
        Me.ccPanel.Location = New System.Drawing.Point(710, 0)
        Me.ccPanel.Name = "ccPanel"
        Me.ccPanel.Size = New System.Drawing.Size(290, 700)
        Me.ccPanel.TabIndex = 2
        Me.ccPanel.UseActiveDocument = False
        Me.ccPanel.UserParams = Nothing
        '
        'McColorCompositeView
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pxView)
        Me.Controls.Add(Me.PanelBottomDecoration)
        Me.Controls.Add(Me.esPanel)
        Me.Controls.Add(Me.ccPanel)
        Me.Name = "McColorCompositeView"
        Me.Size = New System.Drawing.Size(1000, 700)
        Me.PanelBottomDecoration.ResumeLayout(False)
        CType(Me.SeqToolbarDecoration1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ccPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents PanelBottomDecoration As System.Windows.Forms.Panel
	Friend WithEvents SeqToolbarDecoration1 As QuavoFen.Viewers.Image.SeqToolbarDecoration
	Friend WithEvents ccPanel As QuavoFen.Viewers.Image.McColorCompositePanel
	Friend WithEvents esPanel As DevComponents.DotNetBar.ExpandableSplitter
	Friend WithEvents pxView As DevComponents.DotNetBar.PanelEx
End Class
