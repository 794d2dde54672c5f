Partial Class McMMDataTable

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Dim GridEXData_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout
        Dim GridEXStats_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McMMDataTable))
        GridEXData_DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.buttonItemMenu1 = New DevComponents.DotNetBar.ButtonItem()
        Me.mUseShortNames = New DevComponents.DotNetBar.ButtonItem()
        Me.mSetDefault = New DevComponents.DotNetBar.ButtonItem()
        Me.mCalibrateByMeas = New DevComponents.DotNetBar.ButtonItem()
        Me.mSetAsXAxis = New DevComponents.DotNetBar.ButtonItem()
        Me.mScrollToObject = New DevComponents.DotNetBar.ButtonItem()
        Me.mExpandAll = New DevComponents.DotNetBar.ButtonItem()
        Me.mCollapseAll = New DevComponents.DotNetBar.ButtonItem()
        Me.mExpandOne = New DevComponents.DotNetBar.ButtonItem()
        Me.mCollapseOne = New DevComponents.DotNetBar.ButtonItem()
        Me.buttonItemMenu2 = New DevComponents.DotNetBar.ButtonItem()
        Me.mExpandAll2 = New DevComponents.DotNetBar.ButtonItem()
        Me.mCollapseAll2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ContextMenuStrip1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.ContextMenuStrip2 = New DevComponents.DotNetBar.ContextMenuBar()
        CType(Me.GridEXStats, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarDTToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuStrip2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridEXStats
        '
        resources.ApplyResources(GridEXStats_DesignTimeLayout, "GridEXStats_DesignTimeLayout")
        Me.GridEXStats.DesignTimeLayout = GridEXStats_DesignTimeLayout
        Me.GridEXStats.FilterRowFormatStyle.LineAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.GridEXStats.FocusCellFormatStyle.LineAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.GridEXStats.NewRowFormatStyle.LineAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.GridEXStats.RowFormatStyle.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        resources.ApplyResources(Me.GridEXStats, "GridEXStats")
        '
        'ExpandableSplitterStats
        '
        resources.ApplyResources(Me.ExpandableSplitterStats, "ExpandableSplitterStats")
        '
        'GridEXData
        '
        resources.ApplyResources(GridEXData_DesignTimeLayout, "GridEXData_DesignTimeLayout")
        Me.GridEXData.DesignTimeLayout = GridEXData_DesignTimeLayout
        Me.GridEXData.FilterRowFormatStyle.LineAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.GridEXData.FocusCellFormatStyle.LineAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.GridEXData.NewRowFormatStyle.BackgroundImage = CType(resources.GetObject("GridEXData.NewRowFormatStyle.BackgroundImage"), System.Drawing.Image)
        Me.GridEXData.NewRowFormatStyle.BackgroundImageDrawMode = CType(2, Janus.Windows.GridEX.BackgroundImageDrawMode)
        Me.GridEXData.NewRowFormatStyle.LineAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.GridEXData.RowFormatStyle.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        resources.ApplyResources(Me.GridEXData, "GridEXData")
        '
        'RibbonBarDTToolbar
        '
        resources.ApplyResources(Me.RibbonBarDTToolbar, "RibbonBarDTToolbar")
        '
        'buttonItemMenu1
        '
        Me.buttonItemMenu1.Name = "buttonItemMenu1"
        Me.buttonItemMenu1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mUseShortNames, Me.mSetDefault, Me.mCalibrateByMeas, Me.mSetAsXAxis, Me.mScrollToObject, Me.mExpandAll, Me.mCollapseAll, Me.mExpandOne, Me.mCollapseOne})
        '
        'mUseShortNames
        '
        Me.mUseShortNames.AutoCheckOnClick = True
        Me.mUseShortNames.Name = "mUseShortNames"
        resources.ApplyResources(Me.mUseShortNames, "mUseShortNames")
        '
        'mSetDefault
        '
        Me.mSetDefault.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.mSetDefault.Name = "mSetDefault"
        resources.ApplyResources(Me.mSetDefault, "mSetDefault")
        '
        'mCalibrateByMeas
        '
        Me.mCalibrateByMeas.Name = "mCalibrateByMeas"
        resources.ApplyResources(Me.mCalibrateByMeas, "mCalibrateByMeas")
        '
        'mSetAsXAxis
        '
        Me.mSetAsXAxis.Name = "mSetAsXAxis"
        resources.ApplyResources(Me.mSetAsXAxis, "mSetAsXAxis")
        '
        'mScrollToObject
        '
        Me.mScrollToObject.AutoCheckOnClick = True
        Me.mScrollToObject.Name = "mScrollToObject"
        resources.ApplyResources(Me.mScrollToObject, "mScrollToObject")
        '
        'mExpandAll
        '
        Me.mExpandAll.BeginGroup = True
        Me.mExpandAll.Name = "mExpandAll"
        resources.ApplyResources(Me.mExpandAll, "mExpandAll")
        '
        'mCollapseAll
        '
        Me.mCollapseAll.Name = "mCollapseAll"
        resources.ApplyResources(Me.mCollapseAll, "mCollapseAll")
        '
        'mExpandOne
        '
        Me.mExpandOne.Name = "mExpandOne"
        resources.ApplyResources(Me.mExpandOne, "mExpandOne")
        '
        'mCollapseOne
        '
        Me.mCollapseOne.Name = "mCollapseOne"
        resources.ApplyResources(Me.mCollapseOne, "mCollapseOne")
        '
        'buttonItemMenu2
        '
        Me.buttonItemMenu2.Name = "buttonItemMenu2"
        Me.buttonItemMenu2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mExpandAll2, Me.mCollapseAll2})
        '
        'mExpandAll2
        '
        Me.mExpandAll2.BeginGroup = True
        Me.mExpandAll2.Name = "mExpandAll2"
        resources.ApplyResources(Me.mExpandAll2, "mExpandAll2")
        '
        'mCollapseAll2
        '
        Me.mCollapseAll2.Name = "mCollapseAll2"
        resources.ApplyResources(Me.mCollapseAll2, "mCollapseAll2")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.AntiAlias = True
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.buttonItemMenu1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Stretch = True
        Me.ContextMenuStrip1.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.ContextMenuStrip1.TabStop = False
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.AntiAlias = True
        resources.ApplyResources(Me.ContextMenuStrip2, "ContextMenuStrip2")
        Me.ContextMenuStrip2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.buttonItemMenu2})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Stretch = True
        Me.ContextMenuStrip2.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.ContextMenuStrip2.TabStop = False
        '
        'McMMDataTable
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ContextMenuStrip2)
        Me.Controls.Add(Me.ContextMenuStrip1)
        Me.Name = "McMMDataTable"
        Me.SettingsName = "ManualMeasurementsDataTable"
        CType(Me.GridEXStats, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarDTToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuStrip2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents mSetDefault As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mCalibrateByMeas As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mSetAsXAxis As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mUseShortNames As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mScrollToObject As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ContextMenuStrip1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents buttonItemMenu1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mExpandAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mCollapseAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ContextMenuStrip2 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents buttonItemMenu2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mExpandAll2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mCollapseAll2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mExpandOne As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mCollapseOne As DevComponents.DotNetBar.ButtonItem

End Class
